Public Class GLMatrixDetailTests

    Private ReadOnly mtdbDatabase As New TestDatabase

    Private Shared Function Fields(ByVal typDetail As cls_GLMatrixDetail) As Long()
        Return {typDetail.ID, typDetail.GLMatrixHeaderID, typDetail.AccountID, typDetail.LocationID, typDetail.Active, typDetail.CostCentreID}
    End Function

    <Fact>
    Public Sub Read_ByIDAndByWhereClause()
        Dim lHeaderID As Long = mtdbDatabase.AddHeader(7)
        mtdbDatabase.AddDetail(lHeaderID, 100, 200, 300)
        Dim lID As Long = mtdbDatabase.AddDetail(lHeaderID, 101, 201, 301)

        Assert.Equal({lID, lHeaderID, 101L, 201L, 1L, 301L}, Fields(clsGLMatrixDetail.GetGLMatrixDetail(lID)))
        Assert.Equal(lID, clsGLMatrixDetail.GetGLMatrixDetail(" WHERE [AccountID] = 101").ID)
    End Sub

    <Fact>
    Public Sub Read_NoMatch_LeavesZeroIDs()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(7), 100, 200, 300)

        Assert.Equal({0L, 0L}, Fields(clsGLMatrixDetail.GetGLMatrixDetail(99)).Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub Save_NewRow_InsertsARowWithTheDatabasesID()
        Dim lHeaderID As Long = mtdbDatabase.AddHeader(7)
        Dim typNew As New cls_GLMatrixDetail With {.GLMatrixHeaderID = lHeaderID, .AccountID = 100, .LocationID = 200, .Active = 1, .CostCentreID = 300}

        Dim sSQL As String = clsGLMatrixDetail.SaveGLMatrixDetail(typNew)
        Assert.StartsWith(" INSERT INTO [GLMatrixDetail]", sSQL)
        Assert.NotNull(mtdbDatabase.Database.GetDataSet(sSQL))

        Dim typSaved As cls_GLMatrixDetail = clsGLMatrixDetail.GetGLMatrixDetail(" WHERE [AccountID] = 100")
        Assert.True(typSaved.ID > 0)
        Assert.Equal({lHeaderID, 100L, 200L, 1L, 300L}, Fields(typSaved).Skip(1).ToArray())
    End Sub

    <Fact>
    Public Sub Save_NewRow_TakesTheHeaderIDFromTheSQLExpressionGiven()
        Dim lHeaderID As Long = mtdbDatabase.AddHeader(7)
        Dim typNew As New cls_GLMatrixDetail With {.AccountID = 100, .Active = 1}

        mtdbDatabase.Database.GetDataSet(clsGLMatrixDetail.SaveGLMatrixDetail(typNew, "(SELECT MAX([ID]) FROM [GLMatrixHeader])"))

        Assert.Equal(lHeaderID, clsGLMatrixDetail.GetGLMatrixDetail(" WHERE [AccountID] = 100").GLMatrixHeaderID)
    End Sub

    <Fact>
    Public Sub Save_ExistingRow_UpdatesThatRowOnly()
        Dim lHeaderID As Long = mtdbDatabase.AddHeader(7)
        Dim lOtherID As Long = mtdbDatabase.AddDetail(lHeaderID, 100, 200, 300)
        Dim lID As Long = mtdbDatabase.AddDetail(lHeaderID, 101, 201, 301)
        Dim typChanged As New cls_GLMatrixDetail With {.ID = lID, .GLMatrixHeaderID = lHeaderID, .AccountID = 111, .LocationID = 222, .Active = 0, .CostCentreID = 333}

        Dim sSQL As String = clsGLMatrixDetail.SaveGLMatrixDetail(typChanged)
        Assert.StartsWith(" UPDATE [GLMatrixDetail]", sSQL)
        mtdbDatabase.Database.GetDataSet(sSQL)

        Assert.Equal(Fields(typChanged), Fields(clsGLMatrixDetail.GetGLMatrixDetail(lID)))
        Assert.Equal({lOtherID, lHeaderID, 100L, 200L, 1L, 300L}, Fields(clsGLMatrixDetail.GetGLMatrixDetail(lOtherID)))
    End Sub

End Class
