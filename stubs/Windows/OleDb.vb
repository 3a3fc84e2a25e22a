' Заглушка System.Data.OleDb для машин без Windows: в Mono провайдеров OLE DB нет.
' Строка подключения Access (Dictionary.mdb) передаётся SQLite через Mono.Data.Sqlite, SQL выполняется
' по-настоящему; строка с Extended Properties "Excel ..." читает книгу через ExcelDataReader так, как
' её отдают HDR=NO и IMEX=1. Только члены, которые вызывают DBManager и F_Convert.OpenExcel.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports ExcelDataReader
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly dataSource As String = ""
        Private ReadOnly isExcel As Boolean
        Friend Sqlite As SqliteConnection
        ' Листы книги по именам, без "$"
        Friend Sheets As Dictionary(Of String, DataTable)

        Public Sub New(connectionString As String)
            Dim builder As New DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim value As Object = Nothing
            If builder.TryGetValue("Data Source", value) Then dataSource = CStr(value).Replace("\"c, Path.DirectorySeparatorChar)
            isExcel = builder.TryGetValue("Extended Properties", value) AndAlso CStr(value).StartsWith("Excel")
        End Sub

        Public Sub Open()
            If isExcel Then
                Sheets = ReadWorkbook(dataSource)
            Else
                Sqlite = New SqliteConnection("Data Source=" & dataSource & ";FailIfMissing=True")
                Sqlite.Open()
            End If
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
            Sheets = Nothing
        End Sub

        ''' <summary>
        ''' Листы книги как таблицы провайдера: "Лист1$", а имя с пробелом в кавычках - "'Форма 2$'".
        ''' </summary>
        Public Function GetSchema(collectionName As String, restrictionValues As String()) As DataTable
            ' restrictionValues are ignored and only TABLE_NAME and TABLE_TYPE are filled, unlike
            ' OLE DB, whose Tables schema has more columns and honours restrictions.
            Dim tbl As New DataTable(collectionName)
            tbl.Columns.Add("TABLE_NAME")
            tbl.Columns.Add("TABLE_TYPE")
            For Each name As String In Sheets.Keys
                tbl.Rows.Add(If(name.Contains(" "), "'" & name & "$'", name & "$"), "TABLE")
            Next
            Return tbl
        End Function

        ''' <summary>
        ''' Без строки заголовков: столбцы F1..Fn, значения текстом, пустые ячейки - DBNull.
        ''' </summary>
        Private Shared Function ReadWorkbook(path As String) As Dictionary(Of String, DataTable)
            Dim sheets As New Dictionary(Of String, DataTable)
            Using stream As FileStream = File.OpenRead(path), reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim tbl As New DataTable(reader.Name)
                    Do While reader.Read()
                        Do While tbl.Columns.Count < reader.FieldCount
                            tbl.Columns.Add("F" & (tbl.Columns.Count + 1))
                        Loop
                        Dim row As DataRow = tbl.NewRow()
                        For i As Integer = 0 To reader.FieldCount - 1
                            If reader.GetValue(i) IsNot Nothing Then row(i) = Convert.ToString(reader.GetValue(i))
                        Next
                        tbl.Rows.Add(row)
                    Loop
                    sheets(reader.Name) = tbl
                Loop While reader.NextResult()
            End Using
            Return sheets
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Friend WithBuilder As Boolean

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        ''' <summary>
        ''' Закрытое подключение открывается на время чтения, как у DbDataAdapter.
        ''' </summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim cnn As OleDbConnection = SelectCommand.Connection
            Dim wasClosed As Boolean = cnn.Sqlite Is Nothing AndAlso cnn.Sheets Is Nothing
            If wasClosed Then cnn.Open()
            Try
                If cnn.Sheets IsNot Nothing Then
                    ' Select * from ['Форма 2$'] - лист "Форма 2"
                    Dim sheet As String = Regex.Match(SelectCommand.CommandText, "\['?(.+?)\$'?\]").Groups(1).Value
                    dataTable.Merge(cnn.Sheets(sheet))
                    ' This returns every row now in the table, including rows it already held,
                    ' while DbDataAdapter.Fill returns only the number of rows added.
                    Return dataTable.Rows.Count
                End If
                Return SqliteAdapter().Fill(dataTable)
            Finally
                If wasClosed Then cnn.Close()
            End Try
        End Function

        ''' <summary>
        ''' Записывает в базу изменённые, новые и удалённые строки; команды строит OleDbCommandBuilder.
        ''' </summary>
        Public Function Update(dataTable As DataTable) As Integer
            Dim cnn As OleDbConnection = SelectCommand.Connection
            Dim wasClosed As Boolean = cnn.Sqlite Is Nothing
            If wasClosed Then cnn.Open()
            Try
                Dim adapter As SqliteDataAdapter = SqliteAdapter()
                If WithBuilder Then
                    Dim builder As New SqliteCommandBuilder(adapter)
                End If
                Return adapter.Update(dataTable)
            Finally
                If wasClosed Then cnn.Close()
            End Try
        End Function

        Private Function SqliteAdapter() As SqliteDataAdapter
            Return New SqliteDataAdapter(New SqliteCommand(SelectCommand.CommandText, SelectCommand.Connection.Sqlite))
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Public Sub New(adapter As OleDbDataAdapter)
            adapter.WithBuilder = True
        End Sub
    End Class

End Namespace
