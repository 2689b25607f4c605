' Holds default settings for a MySQL server: folder name, port, server process name and login
' account.
Imports MySql.Data.MySqlClient

Public Class JpDatabaseProperty
    Public DirName As String = "JpDb"
    Public Port As String = "3306"
    Public MysqldName As String = "mysqld-db"
    Public UserMysql As String = "root"
    Public PasswordMysql As String = ""
End Class
