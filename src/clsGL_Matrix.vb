' Finds the active GL matrix detail row that matches a set of search criteria. GetGL_Matrix_Value
' builds a SELECT that joins headers to their details, runs it through the shared handler's
' database object, and maps the first returned row with clsGLMatrixDetail.Populate_GLMatrixDetail.
' A result whose AccountID is 0 counts as no match, and the query text is then written to debug
' output.
Imports DBStructure

Friend Class clsGL_Matrix


#Region "SQL Statement Generating Functions"

    ''' <summary>
    ''' Matrix code, table types and table IDs are matched by equality. Account, location and
    ''' cost-centre filters are added only when their value is above -1, so -1 matches any value.
    ''' </summary>
    Private Shared Function GetSQL_GL_Matrix_Value(ByVal typSearch As cls_GL_MatrixSearch) As String
        Dim sSQL As String
        sSQL = ""

        Try
            sSQL = " SELECT " & vbCrLf
            sSQL = sSQL & "   GLMD.* " & vbCrLf
            sSQL = sSQL & " FROM " & vbCrLf
            sSQL = sSQL & "   [GLMatrixHeader] AS [GLMH] " & vbCrLf
            sSQL = sSQL & "   INNER JOIN " & vbCrLf
            sSQL = sSQL & "   [GLMatrixDetail] AS [GLMD] " & vbCrLf
            sSQL = sSQL & "   ON GLMH.ID = GLMD.GLMatrixHeaderID " & vbCrLf
            sSQL = sSQL & " WHERE " & vbCrLf
            With typSearch
                ' Column names are unqualified, so each must exist in only one of the two joined
                ' tables or the query fails as ambiguous.
                sSQL = sSQL & " GLMatrixCodeID = " & .GL_MatrixCodeID & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableTypeID_1 = " & .GLMatrixTableTypeID_1 & vbCrLf
                If .GL_MatrixTableID_2 > 0 Then
                    sSQL = sSQL & " AND GLMatrixTableTypeID_2 = " & .GLMatrixTableTypeID_2 & vbCrLf
                End If
                sSQL = sSQL & " AND GLMatrixTableTypeID_3 = " & .GLMatrixTableTypeID_3 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableTypeID_4 = " & .GLMatrixTableTypeID_4 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableTypeID_5 = " & .GLMatrixTableTypeID_5 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableID_1 = " & .GL_MatrixTableID_1 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableID_2 = " & .GL_MatrixTableID_2 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableID_3 = " & .GL_MatrixTableID_3 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableID_4 = " & .GL_MatrixTableID_4 & vbCrLf
                sSQL = sSQL & " AND GLMatrixTableID_5 = " & .GL_MatrixTableID_5 & vbCrLf
                ' For example, AccountID 12 with LocationID -1 and CostCentreID -1 adds only the
                ' line AND AccountID = 12.
                If .AccountID > -1 Then
                    sSQL = sSQL & " AND AccountID = " & .AccountID & vbCrLf
                End If
                If .LocationID > -1 Then
                    sSQL = sSQL & " AND LocationID = " & .LocationID & vbCrLf
                End If
                If .CostCentreID > -1 Then
                    sSQL = sSQL & " AND CostCentreID = " & .CostCentreID & vbCrLf
                End If
                ' Only rows whose Active column equals the Yes member's value qualify; as the last
                ' condition, this line has no trailing line break.
                sSQL = sSQL & " AND Active = " & DBConnector.YesNoType.Yes
            End With
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try
        Return sSQL

    End Function

#End Region

#Region "Data Retrieval Functions"
    Friend Shared Function GetGL_Matrix_Value(ByVal typSearch As cls_GL_MatrixSearch) As cls_GLMatrixDetail
        Dim typGLMatrixDetail As New cls_GLMatrixDetail
        Try
            Dim sSQL As String

            sSQL = GetSQL_GL_Matrix_Value(typSearch)
            ' When several rows match, only the first returned is used, and which one that is
            ' depends on the database's row order because the query has no ORDER BY.
            typGLMatrixDetail = clsGLMatrixDetail.Populate_GLMatrixDetail(gchlHandler.DatabaseObject.GetDataSet(sSQL))
            With typGLMatrixDetail
                ' AccountID 0 is treated as a failed lookup, whether it comes from an empty result
                ' or a stored 0, and the object is still returned.
                If .AccountID = 0 Then
                    Call clsCommonFunctions.DebugWriteline("Failed to find account: " & sSQL)
                End If
            End With
        Catch excError As Exception
            gchlHandler.Err_Handler(Reflection.MethodBase.GetCurrentMethod.Name, excError, MsgBoxStyle.Critical)
        End Try

        Return typGLMatrixDetail
    End Function
#End Region

End Class
