' Stand-in fix for MySql.Data 6.9.5 on MariaDB 10.11, switched on by "commandinterceptors" in the connection string:
' MariaDB's SHOW COLLATION has rows with a NULL Id and names the charset utf8mb3, which that driver cannot read.
' The command is answered from information_schema.COLLATIONS instead, with utf8mb3 read as utf8.
Imports System.Data
Imports MySql.Data.MySqlClient

Public Class MariaDbCollations
    Inherits BaseCommandInterceptor

    Public Overrides Function ExecuteReader(sql As String, behavior As CommandBehavior, ByRef returnValue As MySqlDataReader) As Boolean
        If Not sql.Trim().Equals("SHOW COLLATION", StringComparison.OrdinalIgnoreCase) Then Return False
        Dim command = New MySqlCommand("SELECT COLLATION_NAME AS `Collation`, REPLACE(CHARACTER_SET_NAME, 'utf8mb3', 'utf8') AS `Charset`, ID AS `Id`, IS_DEFAULT AS `Default`, IS_COMPILED AS `Compiled`, SORTLEN AS `Sortlen` FROM information_schema.COLLATIONS WHERE ID IS NOT NULL", ActiveConnection)
        returnValue = command.ExecuteReader(behavior)
        Return True
    End Function
End Class
