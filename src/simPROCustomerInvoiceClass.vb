''' <summary>
''' Holds one customer invoice as plain auto-properties with no logic: header fields, amounts,
''' contact details, two address blocks and an array of department lines. Amounts, exchange rate and
''' dates are kept as text, so the caller must parse them before any arithmetic or date comparison.
''' </summary>
Public Class simPROCustomerInvoice

    Public Property AccRecContactID As String
    Public Property AccRecContactName As String
    Public Property AccRecInvoiceNo As String
    Public Property Type As String
    Public Property JobNo As String
    Public Property SiteName As String
    Public Property Salesperson As String
    Public Property OrderNo As String
    Public Property Description As String
    Public Property Currency As String
    Public Property ExchangeRate As String
    Public Property DateIssued As String
    Public Property DateDue As String
    ''' <summary>
    ''' PaymentTerm is the only numeric field, so it defaults to 0 when unset, while the String
    ''' properties default to Nothing.
    ''' </summary>
    Public Property PaymentTerm As Integer
    Public Property PaymentTermType As String
    Public Property AmountExTax As String
    Public Property AmountIncTax As String
    Public Property AmountApplied As String
    Public Property Category As String
    ''' <summary>
    ''' This array is Nothing until assigned, so check it before iterating. No code here ties the
    ''' line amounts to the invoice totals.
    ''' </summary>
    Public Property Departments As simPROCustomerInvoiceDepartments()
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

''' <summary>
''' Each department line is also all text, and nothing checks AmountExTax against AmountIncTax.
''' </summary>
Public Class simPROCustomerInvoiceDepartments
    Public Property Name As String
    Public Property Description As String
    Public Property Section As String
    Public Property AmountExTax As String
    Public Property AmountIncTax As String
    Public Property TaxCode As String
    Public Property AccountNo As String
    Public Property Tracking As String
End Class
