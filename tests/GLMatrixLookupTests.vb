Public Class GLMatrixLookupTests

    Private ReadOnly mtdbDatabase As New TestDatabase

    Private Shared Function Search(ByVal lCodeID As Long) As cls_GL_MatrixSearch
        Return New cls_GL_MatrixSearch With {.GL_MatrixCodeID = lCodeID, .AccountID = -1, .LocationID = -1}
    End Function

    Private Shared Function AccountFound(ByVal typSearch As cls_GL_MatrixSearch) As Long
        Return clsGL_Matrix.GetGL_Matrix_Value(typSearch).AccountID
    End Function

    <Fact>
    Public Sub LookUp_ReturnsTheActiveRowUnderTheMatchingHeader()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(8), 900, 901, 902)
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(7), 100, 200, 300)

        Dim typDetail As cls_GLMatrixDetail = clsGL_Matrix.GetGL_Matrix_Value(Search(7))

        Assert.Equal({100L, 200L, 300L}, {typDetail.AccountID, typDetail.LocationID, typDetail.CostCentreID})
    End Sub

    <Fact>
    Public Sub InactiveRow_NeverMatches()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(7), 100, 200, lActive:=0)

        Assert.Equal(0L, AccountFound(Search(7)))
    End Sub

    <Fact>
    Public Sub AccountAndLocationLeftAtZero_FilterOnZero_MinusOneDoesNot()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(7), 100, 0)

        Assert.Equal(100L, AccountFound(New cls_GL_MatrixSearch With {.GL_MatrixCodeID = 7, .AccountID = -1}))
        Assert.Equal(0L, AccountFound(New cls_GL_MatrixSearch With {.GL_MatrixCodeID = 7, .LocationID = -1}))
    End Sub

    <Fact>
    Public Sub CostCentreFilter_NarrowsTheMatch()
        Dim lHeaderID As Long = mtdbDatabase.AddHeader(7)
        mtdbDatabase.AddDetail(lHeaderID, 101, 0, 1)
        mtdbDatabase.AddDetail(lHeaderID, 102, 0, 2)
        Dim typSearch As cls_GL_MatrixSearch = Search(7)
        typSearch.CostCentreID = 2

        Assert.Equal(102L, AccountFound(typSearch))
    End Sub

    <Fact>
    Public Sub TableType2Filter_AppliesOnlyWhenTableID2IsAboveZero()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(7, lTableTypeID_2:=5), 100, 0)
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(8, lTableTypeID_2:=5, lTableID_2:=3), 200, 0)
        Dim typSearch As cls_GL_MatrixSearch = Search(7)
        typSearch.GLMatrixTableTypeID_2 = 9
        Assert.Equal(100L, AccountFound(typSearch))

        typSearch = Search(8)
        typSearch.GL_MatrixTableID_2 = 3
        typSearch.GLMatrixTableTypeID_2 = 9
        Assert.Equal(0L, AccountFound(typSearch))
        typSearch.GLMatrixTableTypeID_2 = 5
        Assert.Equal(200L, AccountFound(typSearch))
    End Sub

    <Fact>
    Public Sub NoMatch_GivesZerosAndWritesTheSQLToTheDebugOutput()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(7), 100, 200, 300)
        Dim typDetail As cls_GLMatrixDetail = Nothing

        Dim sOutput As String = TestDatabase.ErrorOutput(Sub() typDetail = clsGL_Matrix.GetGL_Matrix_Value(Search(8)))

        Assert.Equal({0L, 0L, 0L, 0L}, {typDetail.ID, typDetail.AccountID, typDetail.LocationID, typDetail.CostCentreID})
        Assert.StartsWith("Failed to find account:  SELECT", sOutput)
        Assert.Contains("GLMatrixCodeID = 8", sOutput)
    End Sub

    <Fact>
    Public Sub DatabaseError_ReachesTheHandler_AndTheLookUpReturnsZeros()
        Dim tdbNoTables As New TestDatabase(bWithSchema:=False)
        Dim typDetail As cls_GLMatrixDetail = Nothing

        Dim sOutput As String = TestDatabase.ErrorOutput(Sub() typDetail = clsGL_Matrix.GetGL_Matrix_Value(Search(7)))

        Assert.Equal({0L, 0L}, {typDetail.AccountID, typDetail.LocationID})
        Assert.Contains("Populate_GLMatrixDetail: SQLite Error 1: 'no such table: GLMatrixHeader'", sOutput)
    End Sub

End Class
