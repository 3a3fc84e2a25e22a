Imports System.Data.OleDb

''' <summary>
''' Таблицы словаря из базы Dictionary.mdb. Каждая открытая таблица хранится под своим именем вместе с
''' адаптером и гридом, чтобы правки в гриде можно было записать обратно в базу.
''' </summary>
Public Class DBManager
    Private ReadOnly adapters As New Dictionary(Of String, OleDbDataAdapter)
    Private ReadOnly grids As New Dictionary(Of String, DataGridView)

    Private Shared Function ConnectionString(pathDB As String) As String
        Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & pathDB
    End Function

    ''' <summary>
    ''' Читает таблицу и показывает её в гриде. Повторное открытие того же имени перечитывает таблицу.
    ''' Если базу открыть не удалось, пользователь получает сообщение, грид остаётся как был.
    ''' </summary>
    Public Sub OpenTable(name As String, pathDB As String, sql As String, grid As DataGridView)
        Try
            Dim dbDa As New OleDbDataAdapter(New OleDbCommand(sql, New OleDbConnection(ConnectionString(pathDB))))
            Dim dbCb As New OleDbCommandBuilder(dbDa)
            Dim tbl As New DataTable(name)
            dbDa.Fill(tbl)
            adapters(name) = dbDa
            grids(name) = grid
            ' Столбцы грида создаются один раз и привязаны по именам: новый DataSource (повторное
            ' открытие вкладки, преобразование единиц) оставляет их заголовки, ширину и выравнивание.
            If grid.Columns.Count = 0 Then
                grid.AutoGenerateColumns = False
                For Each col As DataColumn In tbl.Columns
                    Dim gridCol As DataGridViewColumn = If(col.DataType Is GetType(Boolean), New DataGridViewCheckBoxColumn(), New DataGridViewTextBoxColumn())
                    gridCol.DataPropertyName = col.ColumnName
                    gridCol.HeaderText = col.ColumnName
                    grid.Columns.Add(gridCol)
                Next
            End If
            grid.DataSource = tbl
        Catch ex As Exception
            MsgBox(String.Format("Не удалось открыть таблицу {0} базы данных {1}: {2}", name, pathDB, ex.Message), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Записывает в базу изменённые, добавленные и удалённые строки таблицы, которая сейчас в гриде.
    ''' Правка строки, ещё открытая в гриде, сначала переносится в таблицу.
    ''' </summary>
    Public Sub SaveTable(name As String)
        If Not adapters.ContainsKey(name) Then Exit Sub
        Dim grid As DataGridView = grids(name)
        Dim tbl As DataTable = TryCast(grid.DataSource, DataTable)
        If tbl Is Nothing Then Exit Sub
        grid.EndEdit()
        grid.BindingContext(tbl).EndCurrentEdit()
        Try
            adapters(name).Update(tbl)
        Catch ex As Exception
            MsgBox(String.Format("Не удалось сохранить таблицу {0}: {1}", name, ex.Message), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Function ExecuteQuery(pathDB As String, sql As String) As DataTable
        Dim tbl As New DataTable
        Dim dbDa As New OleDbDataAdapter(New OleDbCommand(sql, New OleDbConnection(ConnectionString(pathDB))))
        dbDa.Fill(tbl)
        Return tbl
    End Function

    Public Sub CloseAll()
        For Each dbDa As OleDbDataAdapter In adapters.Values
            dbDa.SelectCommand.Connection.Close()
        Next
        adapters.Clear()
        grids.Clear()
    End Sub
End Class
