' Stand-in for the maker's database structure library, which can't be had here: the record types
' that the library names, with only the fields it uses, and the debug writer it calls.
Namespace DBStructure

    Public Class cls_GLMatrixDetail
        Public ID As Long
        Public GLMatrixHeaderID As Long
        Public AccountID As Long
        Public LocationID As Long
        Public Active As Long
        Public CostCentreID As Long
    End Class

    Public Class cls_FMS_DistributionDetail
        Public ID As Long
        Public Amount As Double
        Public DocumentDate As Date
        Public DocumentRefID As Long
        Public DocumentTypeID As Long
        Public GL_AccountID As Long
        Public GL_LocationID As Long
        Public GL_PeriodID As Long
        Public CurrencyID As Long
        Public JournalHeaderID As Long
    End Class

    Public Class cls_TMS_Consignment
    End Class

    Public Class cls_FMS_InvoiceHeader
    End Class

    Public Class cls_FMS_CashReceiptsHeader
    End Class

    Public Class cls_FMS_CreditorPaymentsHeader
    End Class

    Public Class cls_SubcontractorGLDistributionParameters
    End Class

    Public Class cls_AMSDistribution
    End Class

    Public Class clsCommonFunctions
        Public Shared Sub DebugWriteline(ByVal sText As String)
            Console.Error.WriteLine(sText)
        End Sub
    End Class

End Namespace
