''' <summary>
''' Holds one supplier invoice record as plain auto-properties with no logic of its own. Nearly
''' every value is a String, including the amounts, the exchange rate and the dates, so callers must
''' parse them before doing arithmetic or comparing dates. The line-level detail sits in the
''' Departments array of simPROSupplierInvoiceDepartments entries, which is Nothing until assigned.
''' </summary>
Public Class simPROSupplierInvoice
    Public Property AccPayContactID As String
    Public Property AccPayContactName As String
    Public Property AccPayReceiptID As String
    Public Property AccPayReceiptNo As String
    Public Property AccPayInvoiceNo As String
    Public Property Type As String
    Public Property OrderID As String
    ''' <summary>
    ''' OrderNo and PaymentTerm are the only Integer fields, so an unset value reads as 0 rather
    ''' than Nothing.
    ''' </summary>
    Public Property OrderNo As Integer
    Public Property Reference As String
    Public Property PackingSlipNo As String
    Public Property Currency As String
    Public Property ExchangeRate As String
    Public Property DateIssued As String
    Public Property DateDue As String
    Public Property PaymentTerm As Integer
    Public Property PaymentTermType As String
    ''' <summary>
    ''' Freight and restocking fee each carry ex-tax and inc-tax strings plus their own account and
    ''' tax code.
    ''' </summary>
    Public Property FreightAmountExTax As String
    Public Property FreightAmountIncTax As String
    Public Property FreightAccount As String
    Public Property FreightTaxCode As String
    Public Property RestockingFeeAmountExTax As String
    Public Property RestockingFeeAmountIncTax As String
    Public Property RestockingFeeAccount As String
    Public Property RestockingFeeTaxCode As String
    Public Property AmountExTax As String
    Public Property AmountIncTax As String
    Public Property Category As String
    Public Property Departments As simPROSupplierInvoiceDepartments()
    Public Property MailAddress As String
    Public Property MailSuburb As String
    Public Property MailState As String
    Public Property MailPostcode As String
    Public Property MailCountry As String
    Public Property HomeAddress As String
    Public Property HomeSuburb As String
    Public Property HomeState As String
    Public Property HomePostcode As String
    Public Property HomeCountry As String
    Public Property Phone1 As String
    Public Property Phone2 As String
    Public Property Fax As String
    Public Property Mobile As String
    Public Property Email As String
    Public Property SecondaryEmail As String
    Public Property Notes As String
End Class
