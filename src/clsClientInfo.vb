' Abstract client record; derived classes supply the client code and name.
Imports DBStructure

Public MustInherit Class clsClientInfo

    Public MustOverride Property ClientCode() As String
    Public MustOverride Property ClientName() As String

End Class
