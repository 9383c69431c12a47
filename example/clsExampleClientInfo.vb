''' <summary>
''' The example client's code and name.
''' </summary>
Public Class clsExampleClientInfo
    Inherits clsClientInfo

    Public Overrides Property ClientCode() As String = "EXAMPLE"
    Public Overrides Property ClientName() As String = "Example Freight Ltd"

End Class
