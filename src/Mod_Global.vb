''' <summary>
''' Shared handler and database connector, assigned in Library's constructor.
''' </summary>
Friend Module Mod_Global
    Public gchlHandler As CentralHandlerLibrary.Handler
    Public gdbcConnector As DBConnector.iDatabaseInterface

End Module
