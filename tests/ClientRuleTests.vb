''' <summary>
''' Through a Library as the host sets it up, with the example client's ledger handed in.
''' </summary>
Public Class ClientRuleTests

    Private ReadOnly mtdbDatabase As New TestDatabase

    Public Sub New()
        mtdbDatabase.Library.GeneralLedger = New Example.clsExampleGeneralLedger
    End Sub

    <Fact>
    Public Sub ClientRule_ReadsAccountAndLocationFromTheMatrix()
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(2), 4100, 20)
        mtdbDatabase.AddDetail(mtdbDatabase.AddHeader(Example.clsExampleGeneralLedger.SuspenseGLMatrixCodeID), 9990, 10)
        Dim lGLAccountID As Long
        Dim lGLLocationID As Long

        Assert.True(mtdbDatabase.Library.GeneralLedger.SetSuspense_GLAccountID_GLLocationID(lGLAccountID, lGLLocationID))
        Assert.Equal({9990L, 10L}, {lGLAccountID, lGLLocationID})
    End Sub

    <Fact>
    Public Sub GetDistDetail_HoldsTheValuesGiven_CurrencyZeroWhenOmitted()
        Dim typLine As cls_FMS_DistributionDetail = mtdbDatabase.Library.GeneralLedger.GetDistDetail(-12.5, #2026-12-15#, 1001, 3, 10, 9990, 7, 12)

        Assert.Equal(-12.5, typLine.Amount)
        Assert.Equal(#2026-12-15#, typLine.DocumentDate)
        Assert.Equal({0L, 1001L, 3L, 10L, 9990L, 7L, 12L, 0L},
                     {typLine.ID, typLine.DocumentRefID, typLine.DocumentTypeID, typLine.GL_LocationID, typLine.GL_AccountID, typLine.JournalHeaderID, typLine.GL_PeriodID, typLine.CurrencyID})
        Assert.Equal(4L, mtdbDatabase.Library.GeneralLedger.GetDistDetail(1, #2026-12-15#, 1, 1, 1, 1, 1, 1, 4).CurrencyID)
    End Sub

End Class
