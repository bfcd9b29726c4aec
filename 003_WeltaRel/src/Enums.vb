Namespace Enums

    ''' <summary>
    ''' The database engines the library can run on. PooledConnection.DatabaseType holds the one in
    ''' use.
    ''' </summary>
    Public Enum DatabaseTypeEnum
        MSAccess = 0
        MSSQL = 1
        SQLite = 2
    End Enum

End Namespace
