Imports DBStructure

''' <summary>
''' Each client inherits this and supplies its own ledger rules through the MustOverride members.
''' The protected helpers read the GL matrix for them.
''' </summary>
Public MustInherit Class clsGeneralLedger

    ''' <summary>
    ''' Returns 0 when no active row matches or on error. Each helper runs its own query, so getting
    ''' account and location costs two queries.
    ''' </summary>
    Protected Function GetGL_LocationID(ByVal typSearch As cls_GL_MatrixSearch) As Long
        ' lResult starts at 0 and is only replaced when the whole lookup succeeds. If
        ' GetGL_Matrix_Value throws, or returns Nothing so that reading LocationID throws, the
        ' catch reports it and the caller gets that 0.
        Dim lResult As Long = 0

        Try
            ' Only LocationID is taken from the matrix row, and the rest is thrown away. A caller
            ' that needs both account and location from one row must call this helper and
            ' GetGL_AccountID with the same search.
            lResult = clsGL_Matrix.GetGL_Matrix_Value(typSearch).LocationID
        Catch excError As Exception
            ' The method name comes from reflection, so the error report names this helper rather
            ' than the derived class that called it. Execution then falls through to return the
            ' default.
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' Returns 0 when no active row matches or on error. Callers cannot tell those cases apart.
    ''' </summary>
    Protected Function GetGL_AccountID(ByVal typSearch As cls_GL_MatrixSearch) As Long
        ' Keeps the 0 default when the lookup fails, just as GetGL_LocationID does.
        Dim lResult As Long = 0

        Try
            ' Reads AccountID from the same kind of matrix row. If the result is Nothing, this
            ' line throws and the catch below handles it.
            lResult = clsGL_Matrix.GetGL_Matrix_Value(typSearch).AccountID
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' Returns 0 when no active row matches or on error. A cost centre filter in typSearch narrows
    ''' the match.
    ''' </summary>
    Protected Function GetGL_CostCentreID(ByVal typSearch As cls_GL_MatrixSearch) As Long
        ' Keeps the 0 default when the lookup fails, just as the other two helpers do.
        Dim lResult As Long = 0

        Try
            ' CostCentreID is fetched here, but GetDistDetail has no cost centre argument. A
            ' derived class that wants this value on a line must set it on the returned detail
            ' itself.
            lResult = clsGL_Matrix.GetGL_Matrix_Value(typSearch).CostCentreID
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try

        Return lResult
    End Function


    ''' <summary>
    ''' Builds one distribution line in memory and does not save it. Amount and its sign are stored
    ''' as given. CurrencyID is 0 when omitted. No cost centre is set on the line.
    ''' </summary>
    Public Function GetDistDetail(ByVal dAmount As Double, _
                                  ByVal dteDocDate As Date, _
                                  ByVal lDocRefID As Long, _
                                  ByVal lDocTypeID As Long, _
                                  ByVal lGL_LocationID As Long, _
                                  ByVal lGL_AccountID As Long, _
                                  ByVal lJournalHeaderID As Long, _
                                  ByVal lGL_PeriodID As Long, _
                                  Optional ByVal lCurrencyID As Long = 0 _
                                  ) As cls_FMS_DistributionDetail
        ' The object is created before the Try, so a failure while filling it still returns an
        ' instance, possibly partly filled, rather than Nothing.
        Dim typResult As New cls_FMS_DistributionDetail
        Try

            ' Location comes before account in the parameter list, and both are Long. Passing them
            ' in account-then-location order compiles and silently swaps them. For example,
            ' GetDistDetail(-150, d, 42, 3, 7, 1200, 9, 5) gives GL_LocationID 7, GL_AccountID
            ' 1200, JournalHeaderID 9, GL_PeriodID 5, Amount -150 and CurrencyID 0.
            With typResult
                .Amount = dAmount
                .DocumentDate = dteDocDate
                .DocumentRefID = lDocRefID
                .DocumentTypeID = lDocTypeID
                .GL_AccountID = lGL_AccountID
                .GL_LocationID = lGL_LocationID
                .GL_PeriodID = lGL_PeriodID
                .CurrencyID = lCurrencyID
                ' ID is zeroed explicitly, so every line built here carries 0 whatever default the
                ' detail class has.
                .ID = 0
                .JournalHeaderID = lJournalHeaderID
            End With
        Catch excError As Exception
            ' Errors are reported but not rethrown, so callers cannot tell a failed build from a
            ' good one by the return value alone.
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return typResult
    End Function

    ''' <summary>
    ''' The Set members hand their codes back through the ByRef arguments. What the returned value
    ''' means is up to each implementation.
    ''' </summary>
    Public MustOverride Function SetSuspense_GLAccountID_GLLocationID(ByRef lGLAccountID As Long, _
                                                                      ByRef lGLLocationID As Long _
                                                                      ) As Boolean
    ''' <summary>
    ''' Returns the location directly rather than through ByRef arguments, so there is no separate
    ''' success flag. The meaning of each returned value is left to the implementation.
    ''' </summary>
    Public MustOverride Function GetSalesLocationID(ByVal lFromDepotID As Long) As Long
    ''' <summary>
    ''' The base class puts no rule on the length of the returned array or on whether its amounts
    ''' net to zero. An implementation can assemble the lines with GetDistDetail and the protected
    ''' matrix helpers.
    ''' </summary>
    Public MustOverride Function GetDistributionDetail_ConsInvoice(ByVal lDocTypeID As Long, _
                                                                   ByVal lJournalHeaderID As Long, _
                                                                   ByVal lGL_PeriodID As Long, _
                                                                   ByVal typInvDetail As cls_FMS_InvoiceHeader _
                                                                   ) As cls_FMS_DistributionDetail()
    ''' <summary>
    ''' Same arguments and return type as the consolidated invoice builder, both driven by an
    ''' invoice header. A caller chooses between them by which member it invokes, not by any data
    ''' the base class checks.
    ''' </summary>
    Public MustOverride Function GetDistributionDetail_WMSInvoice(ByVal lDocTypeID As Long, _
                                                                  ByVal lJournalHeaderID As Long, _
                                                                  ByVal lGL_PeriodID As Long, _
                                                                  ByVal typInvDetail As cls_FMS_InvoiceHeader _
                                                                  ) As cls_FMS_DistributionDetail()

    ''' <summary>
    ''' bPreCheckOnly defaults to False when callers omit it.
    ''' </summary>
    Public MustOverride Function GetDistributionDetail_SalesOrderInvoice(ByVal lDocTypeID As Long, _
                                                                               ByVal lJournalHeaderID As Long, _
                                                                               ByVal lGL_PeriodID As Long, _
                                                                               ByVal typInvDetail As cls_FMS_InvoiceHeader, _
                                                                               Optional ByVal bPreCheckOnly As Boolean = False _
                                                                               ) As cls_FMS_DistributionDetail()
    ''' <summary>
    ''' Driven by a cash receipt header instead of an invoice header, but it returns distribution
    ''' lines in the same array form as the invoice builders.
    ''' </summary>
    Public MustOverride Function GetDistributionDetail_CashReceipt(ByVal lDocTypeID As Long, _
                                                                   ByVal lJournalHeaderID As Long, _
                                                                   ByVal lGL_PeriodID As Long, _
                                                                   ByVal typCashReceipt As cls_FMS_CashReceiptsHeader _
                                                                   ) As cls_FMS_DistributionDetail()

    ''' <summary>
    ''' Both IDs are ByRef. A caller should give them known starting values, because nothing here
    ''' requires an implementation that returns False to write to them.
    ''' </summary>
    Public MustOverride Function SetTradeDebtors_GLAccountID_GLLocationID(ByRef lTradeDebtorGLAccountID As Long, _
                                                                          ByRef lTradeDebtorGLLocationID As Long _
                                                                          ) As Boolean
    ''' <summary>
    ''' The customer group is an input, so an implementation can return a different debtor account
    ''' and location for each group. The codes come back through the two ByRef arguments.
    ''' </summary>
    Public MustOverride Function SetTradeDebtors_ByCustGroup(ByVal lCustGroup As Long, _
                                                             ByRef lGLAccountID As Long, _
                                                             ByRef lGLLocationID As Long _
                                                             ) As Boolean
    ''' <summary>
    ''' Takes the currency as input, so foreign debtor codes can differ per currency. The ByRef
    ''' location argument is spelled lGL_LocationID here, unlike the plain trade debtor member.
    ''' </summary>
    Public MustOverride Function SetForeignTradeDebtors_GLAccountID_GLLocationID(ByVal lCurrencyID As Long, _
                                                                                 ByRef lGLAccountID As Long, _
                                                                                 ByRef lGL_LocationID As Long _
                                                                                 ) As Boolean
    ''' <summary>
    ''' Same ByRef contract as the other Set members: the Boolean result and the two codes are all
    ''' the caller gets back.
    ''' </summary>
    Public MustOverride Function SetTax_GLAccountID_GLLocationID(ByRef lTaxGLAccountID As Long, _
                                                                 ByRef lTaxGLLocationID As Long _
                                                                 ) As Boolean
    ''' <summary>
    ''' Has the same shape as SetTax_GLAccountID_GLLocationID. A caller picks between the two by
    ''' name, since the signatures are identical.
    ''' </summary>
    Public MustOverride Function SetServiceTax_GLAccountID_GLLocationID(ByRef lTaxGLAccountID As Long, _
                                                                        ByRef lTaxGLLocationID As Long _
                                                                        ) As Boolean
    ''' <summary>
    ''' Declared As Object rather than Boolean, so callers must convert the result themselves.
    ''' </summary>
    Public MustOverride Function SetForeignCurrencyRounding_GLAccountID_GLLocationID(ByRef lCurrencyGLAccountID As Long, _
                                                                                     ByRef lCurrencyGLLocationID As Long _
                                                                                     ) As Object
    ''' <summary>
    ''' Creditor-side counterpart of the tax setters, using the same ByRef pair and Boolean result.
    ''' </summary>
    Public MustOverride Function SetCreditorTax_GLDetails(ByRef lTaxGLAccountID As Long, _
                                                         ByRef lTaxGLLocationID As Long _
                                                         ) As Boolean
    ''' <summary>
    ''' Shares the argument names of the tax setters, but it is a separate override that each client
    ''' supplies on its own.
    ''' </summary>
    Public MustOverride Function SetCreditorService_GLDetails(ByRef lTaxGLAccountID As Long, _
                                                        ByRef lTaxGLLocationID As Long _
                                                        ) As Boolean
    ''' <summary>
    ''' Discount codes come back through ByRef in the same way as the other creditor setters.
    ''' </summary>
    Public MustOverride Function SetCreditorDisc_GLDetails(ByRef lDiscGLAccountID As Long, _
                                                             ByRef lDiscGLLocationID As Long _
                                                             ) As Boolean
    ''' <summary>
    ''' Fills the default trade creditor codes. The grouped and foreign variants below take an extra
    ''' key as input.
    ''' </summary>
    Public MustOverride Function SetTradeCreditor_GLDetails(ByRef lGLAccountID As Long, _
                                                            ByRef lGLLocationID As Long _
                                                            ) As Boolean
    ''' <summary>
    ''' The creditor group is the lookup key, just as the customer group is in
    ''' SetTradeDebtors_ByCustGroup.
    ''' </summary>
    Public MustOverride Function SetTradeCreditors_ByCreditorGroup(ByVal lCreditorGroup As Long, _
                                                             ByRef lGLAccountID As Long, _
                                                             ByRef lGLLocationID As Long _
                                                             ) As Boolean
    ''' <summary>
    ''' Per-currency creditor codes, mirroring SetForeignTradeDebtors_GLAccountID_GLLocationID
    ''' argument for argument.
    ''' </summary>
    Public MustOverride Function SetForeignTradeCreditor_GLAccountID_GLLocationID(ByVal lCurrencyID As Long, _
                                                                                  ByRef lGLAccountID As Long, _
                                                                                  ByRef lGL_LocationID As Long _
                                                                                  ) As Boolean
    ''' <summary>
    ''' Builds lines from a creditor payments header and returns an array, like the receipt and
    ''' invoice builders.
    ''' </summary>
    Public MustOverride Function GetDistributionDetail_CreditorPayments(ByVal lDocTypeID As Long, _
                                                            ByVal lJournalHeaderID As Long, _
                                                            ByVal lGL_PeriodID As Long, _
                                                            ByVal typCreditorPayments As cls_FMS_CreditorPaymentsHeader _
                                                            ) As cls_FMS_DistributionDetail()
    ''' <summary>
    ''' Same ByRef account-and-location contract as the creditor setters.
    ''' </summary>
    Public MustOverride Function SetWarrantyClaim_GLDetails(ByRef lClaimGLAccountID As Long, _
                                                             ByRef lClaimGLLocationID As Long _
                                                             ) As Boolean


    ''' <summary>
    ''' Fills the withholding-side codes for creditor payments through the two ByRef arguments.
    ''' </summary>
    Public MustOverride Function SetCredPayment_WTax_GLAccountID_GLLocationID(ByRef lTaxGLAccountID As Long, _
                                                                            ByRef lTaxGLLocationID As Long _
                                                                            ) As Boolean
    ''' <summary>
    ''' Has no key argument, so it yields a single pair of codes for adjustments.
    ''' </summary>
    Public MustOverride Function SetCredPayment_Adjustments_GLAccountID_GLLocationID(ByRef lGLAccountID As Long, _
                                                                                   ByRef lGLLocationID As Long _
                                                                                    ) As Boolean
    ''' <summary>
    ''' lParamID is passed by value and selects which pair of codes the implementation fills.
    ''' </summary>
    Public MustOverride Function SetCredPayment_AdjParam_GLAccountID_GLLocationID(ByVal lParamID As Long, _
                                                                                 ByRef lGLAccountID As Long, _
                                                                                   ByRef lGLLocationID As Long _
                                                                                   ) As Boolean
    ''' <summary>
    ''' Takes the parameters object ByRef, so an implementation may replace the caller's instance,
    ''' not just fill it.
    ''' </summary>
    Public MustOverride Function SetSubcontractorPaymentGLDistribution(ByRef typSubcontractorPaymentGLDistDetail As cls_SubcontractorGLDistributionParameters) As Boolean

    ''' <summary>
    ''' Only an account comes back, with no location, so a caller must get a location some other way
    ''' before it calls GetDistDetail.
    ''' </summary>
    Public MustOverride Function SetLineHaulSubbiesCost_LinehaulChargeGLAccount(ByRef lGLAccountID As Long) As Boolean
    ''' <summary>
    ''' Same single-account form as the linehaul charge member above.
    ''' </summary>
    Public MustOverride Function SetLineHaulSubbiesCost_AdminFeeGLAccount(ByRef lGLAccountID As Long) As Boolean

    ''' <summary>
    ''' Returns a List, unlike the other distribution builders, which return arrays.
    ''' </summary>
    Public MustOverride Function GetDistributionDetail_Depreciation(ByVal lDocTypeID As Long, _
                                                                    ByVal lJournalHeaderID As Long, _
                                                                    ByVal lGL_PeriodID As Long, _
                                                                    ByVal dteDeprDate As Date, _
                                                                    ByVal typDeprDetail As cls_AMSDistribution _
                                                                    ) As List(Of cls_FMS_DistributionDetail)

    ''' <summary>
    ''' Maps a warehouse ID to a location ID as a plain Long result, parallel to GetSalesLocationID
    ''' for depots.
    ''' </summary>
    Public MustOverride Function GetWarehouseLocationID(ByVal lWarehouseID As Long) As Long

    ''' <summary>
    ''' Takes a matrix name ID and returns one Long. Unlike the protected helpers, it does not take
    ''' a cls_GL_MatrixSearch.
    ''' </summary>
    Public MustOverride Function GetGLMatrixAccount(ByVal lGLMatrixNameID As Long) As Long

End Class
