' Holds customer and supplier records as plain data with no behaviour: every member is an
' auto-implemented property, so nothing validates or converts the values stored.
' Class_simPROSuppliers wraps an array of simPROSupplier in Result, the same shape
' Class_simPROSupplierInvoices uses for invoices. With Option Strict Off, callers can assign
' values of other types to these properties through implicit narrowing conversions.
Option Strict Off

Public Class simPROCustomer
    Public Property AccRecContactID As String
    Public Property AccRecContactName As String
    Public Property FirstName As String
    Public Property LastName As String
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
    ''' <summary>
    ''' PaymentTerm is the only numeric term field; PaymentTermType stays a string, so nothing
    ''' checks what it holds.
    ''' </summary>
    Public Property PaymentTerm As Integer
    Public Property PaymentTermType As String
    Public Property Currency As String
    Public Property Website As String
    Public Property Notes As String
    Public Property TaxNumber As String
    ''' <summary>
    ''' OnStop and CreditLimit are Doubles, but the markup, discount and rate fields below are
    ''' strings, so any arithmetic on them needs parsing by callers.
    ''' </summary>
    Public Property OnStop As Double
    Public Property CreditLimit As Double
    Public Property CompanyGroupID As Integer
    Public Property MaterialMarkup As String
    Public Property Discount As String
    Public Property LabourRate As String
    Public Property Export As String

End Class

Public Class Class_simPROSuppliers
    ''' <summary>
    ''' Result is Nothing until it is assigned, so check it before looping over it.
    ''' </summary>
    Public Property Result As simPROSupplier()

End Class

''' <summary>
''' Unlike simPROCustomer, this has no Phone2 or SecondaryEmail but adds contact, tax and
''' bank-account fields.
''' </summary>
Public Class simPROSupplier
    Public Property AccPayContactID As String
    Public Property AccPayContactName As String
    Public Property FirstName As String
    Public Property LastName As String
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
    Public Property Fax As String
    Public Property Mobile As String
    Public Property Email As String
    Public Property PaymentTerm As Integer
    Public Property PaymentTermType As String
    Public Property Currency As String
    Public Property Website As String
    Public Property Notes As String
    Public Property TaxNumber As String
    Public Property ContactName As String
    Public Property Position As String
    Public Property Tax As String
    Public Property Type As String
    Public Property AccountName As String
    Public Property BSB As String
    Public Property AccountNo As String
    Public Property Account As String
    Public Property Export As String
End Class
