' Wraps an array of simPROSupplierInvoice records in one Result property.
Option Strict Off

Public Class Class_simPROSupplierInvoices
    Public Property Result As simPROSupplierInvoice()

End Class
