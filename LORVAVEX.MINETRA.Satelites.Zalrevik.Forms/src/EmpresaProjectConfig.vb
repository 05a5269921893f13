''' <summary>
''' Holds an RFC string paired with an integer ProjectId, which stay Nothing and 0 until assigned.
''' </summary>
Public Class EmpresaProjectConfig
    Public Property RFC As String
    Public Property ProjectId As Integer

End Class
