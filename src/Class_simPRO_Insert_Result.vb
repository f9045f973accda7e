''' <summary>
''' Holds one read-write Integer property, Result, with no other state or behavior.
''' </summary>
Public Class Class_simPRO_Insert_Result
    Public Property Result As Integer
End Class
