'''<summary>
'''Elenco dei provider usabili
'''</summary>
Public Enum Providers
    ''' <summary>
    ''' Numbering starts at 1, so 0 names no provider.
    ''' </summary>
    Odbc = 1
    OleDb = 2
    SqlClient = 3
    OracleClient = 4
    MySql = 5
End Enum
