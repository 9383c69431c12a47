''' <summary>
''' The example client's ledger rules: the matrix look-ups read the GL matrix; every other rule is
''' one this client does not have.
''' </summary>
Public Class clsExampleGeneralLedger
    Inherits clsGeneralLedger

    ''' <summary>
    ''' The matrix code of this client's suspense account and location.
    ''' </summary>
    Public Const SuspenseGLMatrixCodeID As Long = 1

    Private Shared Function MatrixCode(ByVal lGLMatrixCodeID As Long) As cls_GL_MatrixSearch
        Return New cls_GL_MatrixSearch With {.GL_MatrixCodeID = lGLMatrixCodeID, .AccountID = -1, .LocationID = -1}
    End Function

    Public Overrides Function GetGLMatrixAccount(ByVal lGLMatrixNameID As Long) As Long
        Return GetGL_AccountID(MatrixCode(lGLMatrixNameID))
    End Function

    Public Overrides Function SetSuspense_GLAccountID_GLLocationID(ByRef lGLAccountID As Long, ByRef lGLLocationID As Long) As Boolean
        lGLAccountID = GetGL_AccountID(MatrixCode(SuspenseGLMatrixCodeID))
        lGLLocationID = GetGL_LocationID(MatrixCode(SuspenseGLMatrixCodeID))
        Return lGLAccountID <> 0
    End Function

#Region "Rules this client does not have"

    Public Overrides Function GetSalesLocationID(ByVal lFromDepotID As Long) As Long
        Return 0
    End Function

    Public Overrides Function GetDistributionDetail_ConsInvoice(ByVal lDocTypeID As Long, ByVal lJournalHeaderID As Long, ByVal lGL_PeriodID As Long, ByVal typInvDetail As cls_FMS_InvoiceHeader) As cls_FMS_DistributionDetail()
        Return Nothing
    End Function

    Public Overrides Function GetDistributionDetail_WMSInvoice(ByVal lDocTypeID As Long, ByVal lJournalHeaderID As Long, ByVal lGL_PeriodID As Long, ByVal typInvDetail As cls_FMS_InvoiceHeader) As cls_FMS_DistributionDetail()
        Return Nothing
    End Function

    Public Overrides Function GetDistributionDetail_SalesOrderInvoice(ByVal lDocTypeID As Long, ByVal lJournalHeaderID As Long, ByVal lGL_PeriodID As Long, ByVal typInvDetail As cls_FMS_InvoiceHeader, Optional ByVal bPreCheckOnly As Boolean = False) As cls_FMS_DistributionDetail()
        Return Nothing
    End Function

    Public Overrides Function GetDistributionDetail_CashReceipt(ByVal lDocTypeID As Long, ByVal lJournalHeaderID As Long, ByVal lGL_PeriodID As Long, ByVal typCashReceipt As cls_FMS_CashReceiptsHeader) As cls_FMS_DistributionDetail()
        Return Nothing
    End Function

    Public Overrides Function SetTradeDebtors_GLAccountID_GLLocationID(ByRef lTradeDebtorGLAccountID As Long, ByRef lTradeDebtorGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetTradeDebtors_ByCustGroup(ByVal lCustGroup As Long, ByRef lGLAccountID As Long, ByRef lGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetForeignTradeDebtors_GLAccountID_GLLocationID(ByVal lCurrencyID As Long, ByRef lGLAccountID As Long, ByRef lGL_LocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetTax_GLAccountID_GLLocationID(ByRef lTaxGLAccountID As Long, ByRef lTaxGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetServiceTax_GLAccountID_GLLocationID(ByRef lTaxGLAccountID As Long, ByRef lTaxGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetForeignCurrencyRounding_GLAccountID_GLLocationID(ByRef lCurrencyGLAccountID As Long, ByRef lCurrencyGLLocationID As Long) As Object
        Return False
    End Function

    Public Overrides Function SetCreditorTax_GLDetails(ByRef lTaxGLAccountID As Long, ByRef lTaxGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetCreditorService_GLDetails(ByRef lTaxGLAccountID As Long, ByRef lTaxGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetCreditorDisc_GLDetails(ByRef lDiscGLAccountID As Long, ByRef lDiscGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetTradeCreditor_GLDetails(ByRef lGLAccountID As Long, ByRef lGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetTradeCreditors_ByCreditorGroup(ByVal lCreditorGroup As Long, ByRef lGLAccountID As Long, ByRef lGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetForeignTradeCreditor_GLAccountID_GLLocationID(ByVal lCurrencyID As Long, ByRef lGLAccountID As Long, ByRef lGL_LocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function GetDistributionDetail_CreditorPayments(ByVal lDocTypeID As Long, ByVal lJournalHeaderID As Long, ByVal lGL_PeriodID As Long, ByVal typCreditorPayments As cls_FMS_CreditorPaymentsHeader) As cls_FMS_DistributionDetail()
        Return Nothing
    End Function

    Public Overrides Function SetWarrantyClaim_GLDetails(ByRef lClaimGLAccountID As Long, ByRef lClaimGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetCredPayment_WTax_GLAccountID_GLLocationID(ByRef lTaxGLAccountID As Long, ByRef lTaxGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetCredPayment_Adjustments_GLAccountID_GLLocationID(ByRef lGLAccountID As Long, ByRef lGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetCredPayment_AdjParam_GLAccountID_GLLocationID(ByVal lParamID As Long, ByRef lGLAccountID As Long, ByRef lGLLocationID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetSubcontractorPaymentGLDistribution(ByRef typSubcontractorPaymentGLDistDetail As cls_SubcontractorGLDistributionParameters) As Boolean
        Return False
    End Function

    Public Overrides Function SetLineHaulSubbiesCost_LinehaulChargeGLAccount(ByRef lGLAccountID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function SetLineHaulSubbiesCost_AdminFeeGLAccount(ByRef lGLAccountID As Long) As Boolean
        Return False
    End Function

    Public Overrides Function GetDistributionDetail_Depreciation(ByVal lDocTypeID As Long, ByVal lJournalHeaderID As Long, ByVal lGL_PeriodID As Long, ByVal dteDeprDate As Date, ByVal typDeprDetail As cls_AMSDistribution) As List(Of cls_FMS_DistributionDetail)
        Return Nothing
    End Function

    Public Overrides Function GetWarehouseLocationID(ByVal lWarehouseID As Long) As Long
        Return 0
    End Function

#End Region

End Class
