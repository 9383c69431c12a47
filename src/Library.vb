Imports DBStructure

Public Class Library

    Public GeneralLedger As clsGeneralLedger

    Public ClientInfo As clsClientInfo


    ''' <summary>
    ''' Stores the handler and its database object in module globals that every shared helper in
    ''' this library reads.
    ''' </summary>
    Public Sub New(ByVal chlCentralHandler As CentralHandlerLibrary.Handler)

        'Setup the global objects for this instance of the class library
        gchlHandler = chlCentralHandler
        gdbcConnector = gchlHandler.DatabaseObject

    End Sub

End Class
