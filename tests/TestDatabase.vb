''' <summary>
''' A fresh SQLite database for each test, made from src/GLMatrix.sql, with a Library set up over it
''' as a host would, and rows put in with parameters.
''' </summary>
Friend Class TestDatabase

    Public ReadOnly ConnectionString As String = "Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".db")
    Public ReadOnly Database As New DBConnector.clsSQLiteConnector(ConnectionString)
    Public ReadOnly Library As ClientSpecificInterface.Library

    Public Sub New(Optional ByVal bWithSchema As Boolean = True)
        If bWithSchema Then
            Database.GetDataSet(IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "GLMatrix.sql")))
        End If
        Library = New ClientSpecificInterface.Library(New CentralHandlerLibrary.Handler(Database))
    End Sub

    Public Function AddHeader(ByVal lCodeID As Long, Optional ByVal lTableTypeID_2 As Long = 0, Optional ByVal lTableID_2 As Long = 0) As Long
        Return Execute("INSERT INTO GLMatrixHeader (GLMatrixCodeID, GLMatrixTableTypeID_1, GLMatrixTableTypeID_2, GLMatrixTableTypeID_3, GLMatrixTableTypeID_4, GLMatrixTableTypeID_5, " &
                       "GLMatrixTableID_1, GLMatrixTableID_2, GLMatrixTableID_3, GLMatrixTableID_4, GLMatrixTableID_5) VALUES ($code, 0, $type2, 0, 0, 0, 0, $id2, 0, 0, 0)",
                       "$code", lCodeID, "$type2", lTableTypeID_2, "$id2", lTableID_2)
    End Function

    Public Function AddDetail(ByVal lHeaderID As Long, ByVal lAccountID As Long, ByVal lLocationID As Long, Optional ByVal lCostCentreID As Long = 0, Optional ByVal lActive As Long = 1) As Long
        Return Execute("INSERT INTO GLMatrixDetail (GLMatrixHeaderID, AccountID, LocationID, Active, CostCentreID) VALUES ($header, $account, $location, $active, $centre)",
                       "$header", lHeaderID, "$account", lAccountID, "$location", lLocationID, "$active", lActive, "$centre", lCostCentreID)
    End Function

    ''' <summary>Runs the statement with name and value pairs as parameters; returns the new row's ID.</summary>
    Public Function Execute(ByVal sSQL As String, ByVal ParamArray aNamesAndValues() As Object) As Long
        Using conDatabase As New SqliteConnection(ConnectionString)
            conDatabase.Open()
            Using cmdSQL As New SqliteCommand(sSQL & "; SELECT last_insert_rowid()", conDatabase)
                For i As Integer = 0 To aNamesAndValues.Length - 1 Step 2
                    cmdSQL.Parameters.AddWithValue(aNamesAndValues(i), aNamesAndValues(i + 1))
                Next
                Return cmdSQL.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Runs the action and returns what it wrote to standard error.</summary>
    Public Shared Function ErrorOutput(ByVal actAction As Action) As String
        Dim swrErrors As New IO.StringWriter
        Dim twrOriginal As IO.TextWriter = Console.Error
        Console.SetError(swrErrors)
        Try
            actAction()
        Finally
            Console.SetError(twrOriginal)
        End Try
        Return swrErrors.ToString()
    End Function

End Class
