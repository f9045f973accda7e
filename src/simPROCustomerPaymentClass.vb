''' <summary>
''' Carries customer payment records: the wrapper exposes them as an array in Result, and each
''' payment holds header fields, contact details and the invoices it applies to. Every field is a
''' plain auto-property with no logic, and the exchange rate and date are kept as text.
''' </summary>
Public Class Class_simPROCustomerPayments
    Public Property Result As simPROCustomerPayment()
End Class

Public Class simPROCustomerPayment
    Public Property AccRecContactID As String
    Public Property AccRecContactName As String
    Public Property AccRecPaymentNo As String
    Public Property Currency As String
    Public Property ExchangeRate As String
    Public Property DateIssued As String
    Public Property PaymentMethod As String
    Public Property PaymentDetails As String
    Public Property Notes As String
    Public Property AccountNo As String
    ''' <summary>
    ''' This array is Nothing until assigned, so iterate only after a null check.
    ''' </summary>
    Public Property Invoices As simPROCustomerPaymentInvoice()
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
End Class
