''' <summary>
''' Search criteria for the lookup in clsGL_Matrix. AccountID and LocationID default to 0, so they
''' filter on 0 unless set, while CostCentreID defaults to -1, which leaves its filter out.
''' </summary>
Public Class cls_GL_MatrixSearch
    Public GL_MatrixCodeID As Long
    Public GLMatrixTableTypeID_1 As Long
    Public GLMatrixTableTypeID_2 As Long
    Public GLMatrixTableTypeID_3 As Long
    Public GLMatrixTableTypeID_4 As Long
    Public GLMatrixTableTypeID_5 As Long
    Public GL_MatrixTableID_1 As Long
    Public GL_MatrixTableID_2 As Long
    Public GL_MatrixTableID_3 As Long
    Public GL_MatrixTableID_4 As Long
    Public GL_MatrixTableID_5 As Long
    Public AccountID As Long
    Public LocationID As Long
    Public CostCentreID As Long = -1
End Class
