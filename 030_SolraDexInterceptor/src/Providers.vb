''' <summary>
''' Database provider kinds numbered 1 to 5, so the default value zero matches no member.
''' </summary>
Public Enum Providers
    Odbc = 1
    OleDb = 2
    SqlClient = 3
    OracleClient = 4
    MySql = 5
End Enum
