' Copies the first worksheet of an Excel workbook into a new SQL Server table, or drops such a
' table, by sending one statement through a Jet OLE DB connection to the workbook. ServerTable
' builds the ODBC connection string and wraps it in Jet's bracketed external-database syntax,
' which both public methods insert into their SQL text. Any failure is rethrown as a plain
' Exception whose message starts with "Error: ".
Imports System.Data.OleDb
Imports System.Data.Odbc
Namespace Library
Public Class Datamanage
    Private Shared Function ExcelConnectionString(ByVal ExcelPath As String) As String
        Dim builder As New OleDbConnectionStringBuilder()
        builder.Provider = "Microsoft.Jet.OLEDB.4.0"
        ' A Nothing path becomes an empty data source, so the failure shows up when the connection
        ' is opened.
        builder.DataSource = If(ExcelPath, "")
        builder("Extended Properties") = "Excel 8.0"
        Return builder.ConnectionString
    End Function

    Private Shared Function ServerTable(ByVal ServerName As String, ByVal DBName As String, ByVal UserName As String, ByVal Password As String, ByVal InsertedTableName As String) As String
        Dim builder As New OdbcConnectionStringBuilder()
        builder.Driver = "SQL Server"
        builder("Server") = If(ServerName, "")
        builder("Database") = If(DBName, "")
        builder("Uid") = If(UserName, "")
        builder("Pwd") = If(Password, "")
        Dim lsConnect As String = builder.ConnectionString
        Dim lsTable As String = If(InsertedTableName, "")
        ' A ']' would close the bracketed connection or table name early and change the statement,
        ' so such values are refused. The caller's Catch rewraps the resulting ArgumentException.
        If lsConnect.Contains("]") OrElse lsTable.Contains("]") Then
            Throw New ArgumentException("Server connection values and table name cannot contain ']'.")
        End If
        Return "[ODBC;" & lsConnect & "; ].[" & lsTable & "]"
    End Function
    Public Sub importToServer(ByVal ExcelPath As String, ByVal ServerName As String, ByVal DBName As String, ByVal UserName As String, ByVal Password As String, ByVal InsertedTableName As String)
        Dim strConnect As String
        Dim cn As OleDbConnection = Nothing
        Dim cmd As OleDbCommand, sqlStr As String
        Try
            strConnect = ExcelConnectionString(ExcelPath)
            cn = New OleDbConnection(strConnect)
            cn.Open()
            ' SELECT INTO creates the target table, so that table must not exist yet; the source
            ' is the sheet named Sheet1.
            sqlStr = "SELECT * INTO " & ServerTable(ServerName, DBName, UserName, Password, InsertedTableName) & "   FROM [Sheet1$];"
            cmd = New OleDb.OleDbCommand(sqlStr, cn)
            cmd.ExecuteNonQuery()
            cn.Close()
        Catch ex As Exception
            Throw New Exception("Error: " & ex.Message)
        Finally
            If cn IsNot Nothing Then cn.Close()
        End Try
    End Sub

    Public Sub DeleteToServer(ByVal ExcelPath As String, ByVal ServerName As String, ByVal DBName As String, ByVal UserName As String, ByVal Password As String, ByVal InsertedTableName As String)
        Dim strConnect As String
        Dim cn As OleDbConnection = Nothing
        Dim cmd As OleDbCommand, sqlStr As String
        Try
            strConnect = ExcelConnectionString(ExcelPath)
            cn = New OleDbConnection(strConnect)
            cn.Open()
            ' The workbook connection only routes the statement to the ODBC source, and nothing in
            ' the workbook itself is dropped.
            sqlStr = "Drop Table " & ServerTable(ServerName, DBName, UserName, Password, InsertedTableName) & " ;"
            cmd = New OleDb.OleDbCommand(sqlStr, cn)
            cmd.ExecuteNonQuery()
            cn.Close()
        Catch ex As Exception
            Throw New Exception("Error: " & ex.Message)
        Finally
            ' Closing an already closed connection has no effect, so this step is harmless after
            ' the Close inside the Try and also runs when a step fails.
            If cn IsNot Nothing Then cn.Close()
        End Try
    End Sub
End Class
End Namespace
