''' <summary>
''' Holds a Result array of simPROCustomerInvoice objects, which is Nothing until assigned.
''' </summary>
Public Class Class_simPROCustomerInvoices
    Public Property Result As simPROCustomerInvoice()

End Class
