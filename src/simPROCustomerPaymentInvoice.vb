''' <summary>
''' Groups three read-write String properties; Amount is held as text, not as a number.
''' </summary>
Public Class simPROCustomerPaymentInvoice
    Public Property InvoiceNo As String
    Public Property JobNo As String
    Public Property Amount As String
End Class
