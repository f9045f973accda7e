''' <summary>
''' Holds one department line of a supplier invoice, held in simPROSupplierInvoice.Departments.
''' Every field, quantity and amounts included, is a String that callers must parse before
''' calculating.
''' </summary>
Public Class simPROSupplierInvoiceDepartments
    Public Property Name As String
    Public Property Description As String
    Public Property JobNo As String
    Public Property AmountExTax As String
    Public Property AmountIncTax As String
    Public Property UnitPriceAmountExTax As String
    Public Property UnitPriceAmountIncTax As String
    Public Property Quantity As String
    Public Property TaxCode As String
    Public Property AccountNo As String
    Public Property Tracking As String
End Class
