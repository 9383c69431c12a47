' Stand-in for the maker's database connector, which serves SQL Server and can't be had here: it
' runs the SQL as given on a SQLite database through Microsoft.Data.Sqlite.
Namespace DBConnector

    Public Class clsSQLiteConnector
        Implements iDatabaseInterface

        Private ReadOnly msConnectionString As String
        Private mexcLastError As Exception

        Public Sub New(ByVal sConnectionString As String)
            msConnectionString = sConnectionString
        End Sub

        ''' <summary>
        ''' Runs the whole batch; Tables(0) holds the rows of its first statement that returns any.
        ''' A database error is kept for GetErrorException and gives Nothing.
        ''' </summary>
        Public Function GetDataSet(ByVal sSQL As String) As DataSet Implements iDatabaseInterface.GetDataSet
            Try
                Dim dtsResult As New DataSet
                Using conDatabase As New SqliteConnection(msConnectionString)
                    conDatabase.Open()
                    Using cmdSQL As New SqliteCommand(sSQL, conDatabase), drReader As SqliteDataReader = cmdSQL.ExecuteReader()
                        dtsResult.Tables.Add().Load(drReader)
                    End Using
                End Using
                Return dtsResult
            Catch excError As Exception
                mexcLastError = excError
                Return Nothing
            End Try
        End Function

        Public Function DatasetIsEmpty(ByVal dtsDataset As DataSet) As TrueFalseErrorType Implements iDatabaseInterface.DatasetIsEmpty
            If dtsDataset Is Nothing Then
                Return TrueFalseErrorType.ErrorOccurred
            ElseIf dtsDataset.Tables.Count = 0 OrElse dtsDataset.Tables(0).Rows.Count = 0 Then
                Return TrueFalseErrorType.True
            End If
            Return TrueFalseErrorType.False
        End Function

        Public Function GetErrorException() As Exception Implements iDatabaseInterface.GetErrorException
            Return mexcLastError
        End Function

    End Class

End Namespace
