' Declares a class with no members and imports the SQL Server client namespace.
Imports System.Data.SqlClient

Public Class clsImportarExportar

End Class
