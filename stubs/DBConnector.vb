' Stand-in for the maker's database connector library, which can't be had here: the interface and
' enums that the library calls.
Namespace DBConnector

    Public Enum YesNoType
        No = 0
        Yes = 1
    End Enum

    Public Enum TrueFalseErrorType
        [True]
        [False]
        ErrorOccurred
    End Enum

    Public Interface iDatabaseInterface
        Function GetDataSet(ByVal sSQL As String) As DataSet
        Function DatasetIsEmpty(ByVal dtsDataset As DataSet) As TrueFalseErrorType
        Function GetErrorException() As Exception
    End Interface

End Namespace
