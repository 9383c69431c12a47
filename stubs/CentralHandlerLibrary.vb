' Stand-in for the host program's handler, which can't be had here: it hands the library its
' database object and reports errors, which the host would show in a message box and this writes
' to standard error.
Namespace CentralHandlerLibrary

    Public Class Handler

        Public DatabaseObject As DBConnector.iDatabaseInterface

        Public Sub New(ByVal dbcDatabaseObject As DBConnector.iDatabaseInterface)
            DatabaseObject = dbcDatabaseObject
        End Sub

        Public Sub Err_Handler(ByVal sMethodName As String, ByVal excError As Exception, ByVal style As MsgBoxStyle)
            Console.Error.WriteLine(sMethodName & ": " & excError.Message)
        End Sub

    End Class

End Namespace
