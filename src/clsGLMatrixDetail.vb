' Reads and writes GLMatrixDetail rows by building SELECT, INSERT and UPDATE text from
' concatenated field values, and maps one row of a returned dataset onto a cls_GLMatrixDetail. A
' read goes from GetGLMatrixDetail through GetSQL_GLMatrixDetail to the handler's database object,
' then into Populate_GLMatrixDetail. Saving only produces SQL text, choosing insert or update by
' ID, and leaves running it to the caller. Every method passes exceptions to the shared handler's
' Err_Handler and then returns its default or partly built result instead of rethrowing.
Imports DBStructure

Friend Class clsGLMatrixDetail

#Region "Data Retrieval Functions"

    ''' <summary>
    ''' Copies only the row at lRow (the first row by default) of the first table into a new object.
    ''' If the dataset is empty, or its emptiness can't be determined, the object comes back with
    ''' its default field values, and callers such as GetGL_Matrix_Value detect a miss from those
    ''' defaults.
    ''' </summary>
    Friend Shared Function Populate_GLMatrixDetail(ByVal dtsDataset As DataSet, _
                                             Optional ByVal lRow As Long = 0 _
                                              ) As cls_GLMatrixDetail
        Dim typGLMatrixDetail As New cls_GLMatrixDetail
        Try

            ' DatasetIsEmpty gives a three-state result, and both True and ErrorOccurred skip the
            ' field copy.
            Select Case gchlHandler.DatabaseObject.DatasetIsEmpty(dtsDataset)
                Case DBConnector.TrueFalseErrorType.ErrorOccurred
                    gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, gchlHandler.DatabaseObject.GetErrorException, MsgBoxStyle.Critical)
                Case DBConnector.TrueFalseErrorType.True
                Case DBConnector.TrueFalseErrorType.False
                    Dim drDataRow As DataRow

                    ' An lRow past the last row throws here and is caught below, so the unfilled
                    ' object is returned.
                    drDataRow = dtsDataset.Tables(0).Rows(lRow)

                    ' A column value that can't convert to its field's type throws partway
                    ' through, leaving the fields before it set.
                    typGLMatrixDetail.ID = drDataRow("ID")
                    typGLMatrixDetail.GLMatrixHeaderID = drDataRow("GLMatrixHeaderID")
                    typGLMatrixDetail.AccountID = drDataRow("AccountID")
                    typGLMatrixDetail.LocationID = drDataRow("LocationID")
                    typGLMatrixDetail.Active = drDataRow("Active")
                    typGLMatrixDetail.CostCentreID = drDataRow("CostCentreID")

            End Select
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return typGLMatrixDetail
    End Function


#End Region
#Region "SQL Statement Generation Functions"

    ' THIS SHOULD NEVER BE CHANGED BY USER
    Friend Shared Function GetSQL_Insert_GLMatrixDetail(ByVal typGLMatrixDetail As cls_GLMatrixDetail, _
                                                        Optional ByVal sGLMatrixAutoID As String = "" _
                                                        ) As String
        Dim sSQL As String
        sSQL = ""

        Try
            ' Values are appended unquoted in column order, so each field's string form must
            ' already be valid SQL literal text; ID is left out of the column list.
            With typGLMatrixDetail
                sSQL = " INSERT INTO [GLMatrixDetail] "
                sSQL = sSQL & " ( "
                sSQL = sSQL & "  [GLMatrixHeaderID] "
                sSQL = sSQL & ", [AccountID] "
                sSQL = sSQL & ", [LocationID] "
                sSQL = sSQL & ", [Active] "
                sSQL = sSQL & ", [CostCentreID] "
                sSQL = sSQL & " ) "
                sSQL = sSQL & " VALUES "
                sSQL = sSQL & " ( "
                ' An empty sGLMatrixAutoID uses the object's header ID, and any other text is
                ' written verbatim in its place, so it may be any SQL expression valid in the
                ' batch that runs it. For example, header ID 7 with an empty argument gives VALUES
                ' (  7, ...).
                If sGLMatrixAutoID = "" Then
                    sSQL = sSQL & "  " & .GLMatrixHeaderID
                Else
                    sSQL = sSQL & "  " & sGLMatrixAutoID
                End If
                sSQL = sSQL & ", " & .AccountID
                sSQL = sSQL & ", " & .LocationID
                sSQL = sSQL & ", " & .Active
                sSQL = sSQL & ", " & .CostCentreID

                sSQL = sSQL & " ) "
            End With
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return sSQL
    End Function

    ' THIS SHOULD NEVER BE CHANGED BY USER
    Friend Shared Function GetSQL_Update_GLMatrixDetail(ByVal typGLMatrixDetail As cls_GLMatrixDetail) As String
        Dim sSQL As String
        sSQL = ""

        Try
            ' Every non-key column is overwritten from the object, including GLMatrixHeaderID; an
            ' ID that matches no row updates nothing.
            With typGLMatrixDetail
                sSQL = " UPDATE [GLMatrixDetail] "
                sSQL = sSQL & " SET "
                sSQL = sSQL & "  [GLMatrixHeaderID] = " & .GLMatrixHeaderID
                sSQL = sSQL & ", [AccountID] = " & .AccountID
                sSQL = sSQL & ", [LocationID] = " & .LocationID
                sSQL = sSQL & ", [Active] = " & .Active
                sSQL = sSQL & ", [CostCentreID] = " & .CostCentreID

                sSQL = sSQL & " WHERE "
                sSQL = sSQL & " [ID] "
                sSQL = sSQL & " = "
                sSQL = sSQL & .ID
            End With
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return sSQL
    End Function


    ''' <summary>
    ''' sCondition is appended verbatim after FROM, so it must include its own WHERE keyword. With
    ''' the default empty string every row is selected, although Populate_GLMatrixDetail reads only
    ''' the first.
    ''' </summary>
    Friend Shared Function GetSQL_GLMatrixDetail(Optional ByVal sCondition As String = "") As String
        Dim sSQL As String

        sSQL = ""
        Try
            sSQL = " SELECT " & vbCrLf
            sSQL = sSQL & "  [ID] " & vbCrLf
            sSQL = sSQL & ", [GLMatrixHeaderID] " & vbCrLf
            sSQL = sSQL & ", [AccountID] " & vbCrLf
            sSQL = sSQL & ", [LocationID] " & vbCrLf
            sSQL = sSQL & ", [Active] " & vbCrLf
            sSQL = sSQL & ", [CostCentreID] " & vbCrLf
            sSQL = sSQL & " FROM [GLMatrixDetail] " & vbCrLf
            sSQL = sSQL & sCondition & vbCrLf

        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return sSQL
    End Function

#End Region

#Region "Data Retrieval Functions"

    ''' <summary>
    ''' Builds the clause " WHERE [ID] = n" and hands it to the string overload; an ID with no
    ''' matching row yields the default object.
    ''' </summary>
    Friend Shared Function GetGLMatrixDetail(ByVal lGLMatrixDetailID As Long) As cls_GLMatrixDetail
        Dim typGLMatrixDetail As New cls_GLMatrixDetail
        Try
            typGLMatrixDetail = GetGLMatrixDetail(" WHERE [ID] = " & lGLMatrixDetailID)
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return typGLMatrixDetail
    End Function


    Friend Shared Function GetGLMatrixDetail(ByVal sSearchClause As String) As cls_GLMatrixDetail
        Dim typGLMatrixDetail As New cls_GLMatrixDetail
        Try
            Dim sSQL As String

            sSQL = GetSQL_GLMatrixDetail(sSearchClause)
            typGLMatrixDetail = Populate_GLMatrixDetail(gchlHandler.DatabaseObject.GetDataSet(sSQL))

        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return typGLMatrixDetail
    End Function


#End Region

#Region "Save functionality"
    ''' <summary>
    ''' Returns SQL text without running it, ending in a line break so that several results can be
    ''' joined into one batch. ID 0 means a new row and gives an INSERT that uses sGLMatrixAutoID.
    ''' Any other ID, such as 15, gives an UPDATE ending WHERE [ID] = 15 and ignores
    ''' sGLMatrixAutoID.
    ''' </summary>
    Friend Shared Function SaveGLMatrixDetail(ByVal typGLMatrixDetail As cls_GLMatrixDetail, _
                                        Optional ByVal sGLMatrixAutoID As String = "" _
                                        ) As String
        Dim sSQL As String

        sSQL = ""
        Try
            If typGLMatrixDetail.ID = 0 Then
                sSQL = sSQL & GetSQL_Insert_GLMatrixDetail(typGLMatrixDetail, sGLMatrixAutoID) & vbCrLf
            Else
                sSQL = GetSQL_Update_GLMatrixDetail(typGLMatrixDetail) & vbCrLf
            End If
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try

        Return sSQL
    End Function

#End Region

End Class
