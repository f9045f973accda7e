' Plain property classes that hold API results. Each Class_ wrapper has a single Result property
' holding the payload, which is an array of items, one details object or a Boolean. The item
' classes carry only properties, such as company ID and name, version and country, and cost-centre
' IDs with their income and expense accounts.
Imports System.Xml.Serialization

#Region "Companies"
Public Class Class_simPROCompanies
    Public Property Result() As simPROCompany()
End Class
Public Class simPROCompany
    Public Property CompanyID() As String
    Public Property CompanyName() As String
End Class
Public Class Class_simPROVersion
    Public Property Result() As simPROVersionDetails
End Class
Public Class simPROVersionDetails
    Public Property VersionNumber() As String
    Public Property Country() As String
End Class
Public Class Class_simPROResult
    Public Property Result() As Boolean
End Class
Public Class Class_simPROCostCentres
    Public Property Result() As simPROCostCentre()
End Class
Public Class simPROCostCentre
    ''' <summary>
    ''' Unlike CompanyID, which is a String, the cost-centre ID is an Integer.
    ''' </summary>
    Public Property cost_centre_id() As Integer
    Public Property cost_centre_name() As String
    Public Property income_account() As String
    Public Property expense_account() As String
End Class
Public Class Class_simPROCustomers
    Public Property Result() As simPROCustomer()
End Class
#End Region
