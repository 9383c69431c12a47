''' <summary>
''' Friend constants for parameter names, available to code within this assembly.
''' </summary>
Public Class clsParamName

    Friend Const GLMatrix_Name As String = "GL_MATRIX_NAME"

End Class
