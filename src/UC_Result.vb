''' <summary>
''' Shows a six-column table of rows in grdVOR, converts each row's unit, quantity and unit price
''' through a "koef" database table, then applies a find-and-replace dictionary from
''' F_Convert.grdZnak. The header text boxes and the running total are copied into the
''' F_Convert.grdSvodka row chosen from the selected tab. Selecting several rows opens a merge panel
''' that averages the quantities and sums the totals, and btnSoed_Click replaces those rows with one
''' row. A nested StateManager keeps undo and redo snapshots of every cell's value and back colour.
''' SaveCurrentState is called before each cell edit and before a merge, so Undo can return to the
''' earlier values.
''' </summary>
Public Class UC_Result

#Region "Controlls etc"
    ''' <summary>
    ''' Pushes a snapshot of grdVOR onto this control's undo stack and empties its redo stack.
    ''' </summary>
    Sub SaveCurrentState()
        stateManagerClass.SaveCurrentState(grdVOR)
    End Sub

    Sub Undo()
        stateManagerClass.Undo(grdVOR)
    End Sub

    Sub Redo()
        stateManagerClass.Redo(grdVOR)
    End Sub

    ''' <summary>
    ''' Each UC_Result owns its own history. The undo and redo buttons live on F_Convert and are
    ''' shared, so grdVOR_Enter refreshes them from this control's stacks.
    ''' </summary>
    Private stateManagerClass As New StateManager()

    Private dbManager As New DBManager

    ''' <summary>
    ''' Tells F_Convert which grid its toolbar acts on. It turns off the sort button, turns on row
    ''' move, add and delete, and syncs the undo and redo buttons with this grid's history.
    ''' </summary>
    Public Sub grdVOR_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles grdVOR.Enter
        'Разрешаем перемещение строки только если активен грид
        F_Convert.activeGrid = grdVOR

        F_Convert.tsSSort.Enabled = False

        F_Convert.tsUp.Enabled = True
        F_Convert.tsDown.Enabled = True
        F_Convert.tsAdd.Enabled = True
        F_Convert.tsDel.Enabled = True

        stateManagerClass.UpdateUndoRedoButtons()
    End Sub

    Public Sub grdVOR_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles grdVOR.Leave
        ' Only clears the active grid reference. The buttons that Enter turned on keep their
        ' state.
        F_Convert.activeGrid = Nothing
    End Sub

    ''' <summary>
    ''' These properties read and write the text boxes directly, so setting one fills the form, but
    ''' the KeyUp handlers below do not run for it.
    ''' </summary>
    Public Property InputTitul As String
        Get
            Return txtTitul.Text
        End Get
        Set(value As String)
            txtTitul.Text = value
        End Set
    End Property

    Public Property InputLot As String
        Get
            Return txtLot.Text
        End Get
        Set(value As String)
            txtLot.Text = value
        End Set
    End Property

    Public Property InputNaimen As String
        Get
            Return txtNaimen.Text
        End Get
        Set(value As String)
            txtNaimen.Text = value
        End Set
    End Property

    Public Property InputObject As String
        Get
            Return txtObjekt.Text
        End Get
        Set(value As String)
            txtObjekt.Text = value
        End Set
    End Property

    Public Property InputPrim As String
        Get
            Return txtPrim.Text
        End Get
        Set(value As String)
            txtPrim.Text = value
        End Set
    End Property

    Public Property InputShifr As String
        Get
            Return txtShifr.Text
        End Get
        Set(value As String)
            txtShifr.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the label text exactly as shown. After an edit to the total column this includes the
    ''' prefix text set in grdVOR_CellEndEdit, not a bare number.
    ''' </summary>
    Public Property InputSumm As String
        Get
            Return lblSum.Text
        End Get
        Set(value As String)
            lblSum.Text = value
        End Set
    End Property
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clearing the columns also removes all rows. Columns are named Col1, Col2 and so on, with
    ''' headers from the table. With backup True the data is shown as given and no conversion runs.
    ''' </summary>
    Public Sub FillDataGrid(data As DataTable, backup As Boolean)
        'Очищаем данные в гриде
        grdVOR.Columns.Clear()

        'Создаем необходимое количество колонок на основе DataTable и добавляем их в ДатаГрид
        For i As Integer = 0 To data.Columns.Count - 1
            ' Columns get fixed names Col1, Col2 and so on, but the code below always reaches them
            ' by index.
            Dim newColumn As New DataGridViewTextBoxColumn()
            newColumn.Name = "Col" & (i + 1)
            newColumn.HeaderText = data.Columns(i).ColumnName
            grdVOR.Columns.Add(newColumn)
        Next

        'Заполняем горизонтальный грид вертикальным датагридом
        For i As Integer = 0 To data.Rows.Count - 1
            ' Each DataRow's ItemArray becomes the cell values of one grid row, in column order.
            grdVOR.Rows.Add(data.Rows(i).ItemArray)
        Next

        ' Widths come from six millimetre values on F_Convert, converted by MmToPx. The block
        ' needs at least six columns; with fewer, indexing throws, the rest of the styling is
        ' skipped and one line is logged.
        Try
            grdVOR.Columns(0).Width = F_Convert.MmToPx(CDbl(F_Convert.numS1.Value))
            grdVOR.Columns(1).Width = F_Convert.MmToPx(CDbl(F_Convert.numS2.Value))
            grdVOR.Columns(2).Width = F_Convert.MmToPx(CDbl(F_Convert.numS3.Value))
            grdVOR.Columns(3).Width = F_Convert.MmToPx(CDbl(F_Convert.numS4.Value))
            grdVOR.Columns(4).Width = F_Convert.MmToPx(CDbl(F_Convert.numS5.Value))
            grdVOR.Columns(5).Width = F_Convert.MmToPx(CDbl(F_Convert.numS6.Value))

            grdVOR.Columns(1).DefaultCellStyle.WrapMode = DataGridViewTriState.True

            grdVOR.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdVOR.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdVOR.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdVOR.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdVOR.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' N2 shows two decimals only for numeric cell values; text in these columns is
            ' displayed as it is.
            grdVOR.Columns(4).DefaultCellStyle.Format = "N2"
            grdVOR.Columns(5).DefaultCellStyle.Format = "N2"
        Catch ex As Exception
            ' Report lines are put in front of the existing text, so rtfReport shows the newest
            ' entries first.
            F_Convert.rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " " & "Ошибка форматирования страницы" & vbNewLine & F_Convert.rtfReport.Text
        End Try

        ' A restored backup keeps its saved values, so conversion runs only for freshly loaded
        ' data.
        If backup = False Then
            Convert_Data()
        End If

    End Sub

    ''' <summary>
    ''' Runs row by row over grdVOR, then runs the dictionary pass. Progress and any problems are
    ''' written to F_Convert's progress bar and report box.
    ''' </summary>
    Public Sub Convert_Data()

        F_Convert.rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " " & "Запуск преобразования коэффициентов" & vbNewLine & F_Convert.rtfReport.Text

        Dim n As Integer = 0 'Строка

        F_Convert.tsProgress.Value = 0
        F_Convert.tsProgress.Visible = True
        ' Maximum equals RowCount but the loop stops at RowCount - 1, so the bar does not reach
        ' the end before it is hidden.
        F_Convert.tsProgress.Maximum = grdVOR.RowCount  'Разбиваем по строкам

        ' Обход каждой строки
        Do Until n = grdVOR.RowCount - 1

            ' The loop stops before the last grid row, which is treated as the grid's new-row
            ' placeholder. Each lookup matches the unit text in column 2 against the koef "old"
            ' column.
            Try
                ' Doubling each apostrophe keeps a unit such as an apostrophe-containing text
                ' inside the SQL string literal.
                Dim dataSql As DataTable = dbManager.ExecuteQuery(F_Convert.pathDB, "SELECT * FROM koef WHERE old = '" & Convert.ToString(grdVOR.Rows(n).Cells(2).Value).Replace("'", "''") & "'")
                ' The query result is bound to F_Convert.grdKoef and then read back through that
                ' grid's rows.
                F_Convert.grdKoef.DataSource = dataSql

                ' The row is converted only when grdKoef shows exactly two rows. Any other count
                ' leaves the row as loaded.
                If F_Convert.grdKoef.RowCount = 2 Then

                    ' The original unit, quantity and unit price are kept as tooltips before being
                    ' overwritten, so the user can hover to see the values before conversion.
                    grdVOR.Rows(n).Cells(2).ToolTipText = grdVOR.Rows(n).Cells(2).Value
                    grdVOR.Rows(n).Cells(3).ToolTipText = grdVOR.Rows(n).Cells(3).Value
                    grdVOR.Rows(n).Cells(4).ToolTipText = grdVOR.Rows(n).Cells(4).Value

                    ' The new unit comes from koef column 1.
                    grdVOR.Rows(n).Cells(2).Value = F_Convert.grdKoef.Rows(0).Cells(1).Value
                    grdVOR.Rows(n).Cells(2).Style.BackColor = Color.SkyBlue

                    ' The quantity is multiplied by the koef column 2 coefficient and rounded to
                    ' two places. For example, 5 × 0.1 gives 0.5.
                    grdVOR.Rows(n).Cells(3).Value = Math.Round(grdVOR.Rows(n).Cells(3).Value * F_Convert.grdKoef.Rows(0).Cells(2).Value, 2)
                    grdVOR.Rows(n).Cells(3).Style.BackColor = Color.SkyBlue

                    ' The unit price is recomputed as total (column 5) divided by the new
                    ' quantity. For example, 1000 / 0.5 gives 2000.
                    grdVOR.Rows(n).Cells(4).Value = Math.Round(grdVOR.Rows(n).Cells(5).Value / grdVOR.Rows(n).Cells(3).Value, 2)
                    grdVOR.Rows(n).Cells(4).Style.BackColor = Color.SkyBlue
                End If
            Catch ex As Exception
                ' A failing row is logged with its 1-based number, and the loop continues with the
                ' next row.
                F_Convert.rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & String.Format(" Ошибка преобразования строка {0} {1}", n + 1, ex.Message) & vbNewLine & F_Convert.rtfReport.Text
            End Try

            'Проверка на ценовой анализ
            If Convert.ToString(grdVOR.Rows(n).Cells(2).Value) = "т" Then
                ' Tonnes with a quantity strictly between 0 and 0.01 are switched to kilograms.
                ' For example, 0.005 т becomes 5 кг and a total of 100 gives a unit price of 20.
                ' Exactly 0 or 0.01 is left alone. SteelBlue tells this case apart from SkyBlue
                ' coefficient conversions.
                If grdVOR.Rows(n).Cells(3).Value < 0.01 _
                    AndAlso grdVOR.Rows(n).Cells(3).Value > 0 Then
                    grdVOR.Rows(n).Cells(2).Value = "кг"
                    grdVOR.Rows(n).Cells(3).Value = grdVOR.Rows(n).Cells(3).Value * 1000

                    grdVOR.Rows(n).Cells(2).Style.BackColor = Color.SteelBlue
                    grdVOR.Rows(n).Cells(3).Style.BackColor = Color.SteelBlue

                    grdVOR.Rows(n).Cells(4).Value = Math.Round(grdVOR.Rows(n).Cells(5).Value / grdVOR.Rows(n).Cells(3).Value, 2)
                    grdVOR.Rows(n).Cells(4).Style.BackColor = Color.SteelBlue
                End If
            End If

            ' A row with text in both columns 0 and 1 but a non-numeric total is highlighted and
            ' logged as missing data. Rows with an empty column 0 or 1 are not checked.
            If Convert.ToString(grdVOR.Rows(n).Cells(0).Value) <> "" _
                And Convert.ToString(grdVOR.Rows(n).Cells(1).Value) <> "" _
                AndAlso Not IsNumeric(grdVOR.Rows(n).Cells(5).Value) Then

                grdVOR.Rows(n).DefaultCellStyle.BackColor = Color.LightCoral
                F_Convert.rtfReport.Text = vbNewLine & F_Convert.rtfReport.Text
                F_Convert.rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & String.Format(" Не хватает данных в строке {0}", n + 1) & vbNewLine & F_Convert.rtfReport.Text & vbNewLine

            End If

            ' Lets the progress bar repaint during a long run. It also processes pending user
            ' input, so other handlers on this grid can run between rows.
            My.Application.DoEvents()

            n = n + 1
            F_Convert.tsProgress.Value = n

        Loop

        ' Afterwards grdKoef is rebound to the whole koef table, so it no longer shows the last
        ' per-row lookup.
        Dim dtData As DataTable = dbManager.ExecuteQuery(F_Convert.pathDB, "SELECT * FROM koef")
        F_Convert.grdKoef.DataSource = dtData

        Try
            F_Convert.tsProgress.Value = 0
            ' Maximum is one less than the row count, which matches the last value of i + 1 in the
            ' loop below.
            F_Convert.tsProgress.Maximum = F_Convert.grdZnak.Rows.Count - 1

            F_Convert.rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " " & "Обработка текстовых данных" & vbNewLine & F_Convert.rtfReport.Text & vbNewLine

            ' Each dictionary row except the last gives a search text (cell 0), a replacement
            ' (cell 1) and a whole-cell flag (cell 2); DBNull becomes an empty string or False.
            ' Entries are applied in order, so later entries see the results of earlier ones. An
            ' exception from any entry ends the remaining entries at the Catch.
            For i As Integer = 0 To F_Convert.grdZnak.Rows.Count - 2
                Dim zn1 As String = If(Not IsDBNull(F_Convert.grdZnak.Rows(i).Cells(0).Value), F_Convert.grdZnak.Rows(i).Cells(0).Value, "")
                Dim zn2 As String = If(Not IsDBNull(F_Convert.grdZnak.Rows(i).Cells(1).Value), F_Convert.grdZnak.Rows(i).Cells(1).Value, "")
                Dim ch As Boolean = If(Not IsDBNull(F_Convert.grdZnak.Rows(i).Cells(2).Value), Convert.ToBoolean(F_Convert.grdZnak.Rows(i).Cells(2).Value), False)

                ' An empty search text with the flag off matches every cell through Contains, and
                ' then String.Replace throws on the empty search string.
                FindAndReplaceInDataGridView(grdVOR, zn1, ch, zn2)

                F_Convert.tsProgress.Value = i + 1
            Next
        Catch ex As Exception
            F_Convert.rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & "Обнаружена проблема со словарём, обработка прервана" & vbNewLine & F_Convert.rtfReport.Text & vbNewLine
        End Try

        F_Convert.tsProgress.Visible = False
    End Sub

    ''' <summary>
    ''' Builds a detached copy of the grid with three text columns and three Double columns, named
    ''' by the grid headers. Two equal headers would make Columns.Add throw.
    ''' </summary>
    Public Function GetDataGridData() As DataTable
        Dim dataTable As New DataTable()

        ' Добавляем столбцы в DataTable, аналогичные столбцам DataGridView
        dataTable.Columns.Add(grdVOR.Columns(0).HeaderText, GetType(String))
        ' The Double types mean that any cell in columns 3 to 5 that cannot be converted, such as
        ' an empty string, raises an error inside the per-cell Try.
        dataTable.Columns.Add(grdVOR.Columns(1).HeaderText, GetType(String))
        dataTable.Columns.Add(grdVOR.Columns(2).HeaderText, GetType(String))
        dataTable.Columns.Add(grdVOR.Columns(3).HeaderText, GetType(Double))
        dataTable.Columns.Add(grdVOR.Columns(4).HeaderText, GetType(Double))
        dataTable.Columns.Add(grdVOR.Columns(5).HeaderText, GetType(Double))

        ' Добавляем данные в DataTable из DataGridView
        For Each row As DataGridViewRow In grdVOR.Rows
            ' The new-row placeholder is skipped.
            If Not row.IsNewRow Then
                Dim newRow As DataRow = dataTable.NewRow()
                For i As Integer = 0 To grdVOR.Columns.Count - 1
                    Try
                        ' Nothing is stored as DBNull. A value that the column type rejects shows
                        ' a message with the column index, leaves that field DBNull, and the row
                        ' is still added.
                        If row.Cells(i).Value Is Nothing Then
                            newRow(i) = DBNull.Value
                        Else
                            newRow(i) = row.Cells(i).Value
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message & vbNewLine & "Индекс " & i)
                    End Try
                Next
                dataTable.Rows.Add(newRow)
            End If
        Next

        Return dataTable
    End Function

    ''' <summary>
    ''' Reacts to edits of the quantity column (Count - 3) and the total column (Count - 1), which
    ''' in a six-column grid are columns 3 and 5. It also reacts to edits of the numbering column 0.
    ''' </summary>
    Private Sub grdVOR_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdVOR.CellEndEdit

        '*****************************************************************************************
        'Обработка запятых для цены и цены пересчета
        If grdVOR.CurrentCell.ColumnIndex = grdVOR.Columns.Count - 1 Or grdVOR.CurrentCell.ColumnIndex = grdVOR.Columns.Count - 3 Then
            ' Both '.' and ',' are mapped to the current culture's decimal separator before CDbl.
            ' For example, "12.5" under a comma culture becomes "12,5", which is 12.5.
            If IsNumeric(grdVOR.CurrentCell.Value) Then

                Dim dbl1 As String = grdVOR.CurrentCell.Value.ToString
                dbl1 = dbl1.Replace(".", ",").Replace(",", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

                grdVOR.CurrentCell.Value = CDbl(dbl1)
            Else
                'меняем формат строки, если не число
                If Not IsNothing(grdVOR.CurrentCell.Value) Then

                    ' For non-numeric text, Val reads the leading number and gives 0 if there is
                    ' none. For example, "15 abc" gives 15.
                    Dim dbl2 As String = Val(grdVOR.CurrentCell.Value.ToString)
                    dbl2 = dbl2.Replace(".", ",").Replace(",", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

                    grdVOR.CurrentCell.Value = CDbl(dbl2)
                End If
            End If

            'Правый нижний угол сумма для стоимости материалов или работ
            If grdVOR.CurrentCell.ColumnIndex = grdVOR.Columns.Count - 1 Then

                ' All numeric totals are summed again on each edit and shown divided by 1000 with
                ' three decimals. For example, totals of 1500 and 2500 show as 4.000.
                Dim sum1 As Double = 0

                For Each row As DataGridViewRow In grdVOR.Rows
                    If IsNumeric(row.Cells(grdVOR.Columns.Count - 1).Value) Then
                        sum1 += row.Cells(grdVOR.Columns.Count - 1).Value
                    End If
                Next
                lblSum.Text = "Сумма по смете: " & FormatNumber(sum1 / 1000, 3)

                'Сворачиваем формируем ведомость
                Try
                    ' The summary row index is the selected tab page's TabIndex minus one. Any
                    ' failure, such as a missing row or no selected tab, is ignored.
                    F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells(2).Value = FormatNumber(sum1 / 1000, 3)
                Catch ex As Exception
                End Try
            End If

            'Пересчет цены пересчета и запись в грид
            Try
                ' The unit price (Count - 2) is recomputed as total divided by quantity, for
                ' example 1000 / 4 = 250. If the division throws, the cell is cleared to an empty
                ' string.
                grdVOR.Rows(grdVOR.CurrentCell.RowIndex).Cells(grdVOR.Columns.Count - 2).Value = grdVOR.Rows(grdVOR.CurrentCell.RowIndex).Cells(grdVOR.Columns.Count - 1).Value / grdVOR.Rows(grdVOR.CurrentCell.RowIndex).Cells(grdVOR.Columns.Count - 3).Value
            Catch ex As Exception
                grdVOR.Rows(grdVOR.CurrentCell.RowIndex).Cells(grdVOR.Columns.Count - 2).Value = ""
            End Try

        End If

        '***************************************************************************************
        'Последовательно обновляем колонки с адресами
        If grdVOR.CurrentCell.ColumnIndex = 0 Then

            'Удаляем , и заменяем на обычную точку
            grdVOR.CurrentCell.Value = Replace(grdVOR.CurrentCell.Value, ",", ".")

            ' nom counts from 1 down the whole grid, including rows above the edited one.
            Dim primNo As Integer = -1
            Dim nom As Integer = 1
            Dim mestaNo As String = ""

            ' The prefix is the part before the first dot of the edited cell. Rows are renumbered
            ' only when the edited value contains a dot, so a typed heading leaves the numbers.
            Dim masSplit1 = Split(grdVOR.Rows(grdVOR.CurrentCell.RowIndex).Cells(0).Value, ".")
            If masSplit1.Length > 1 Then
                mestaNo = masSplit1(0)
            End If

            ' Every row except the last whose first cell contains a dot is renumbered as prefix.1,
            ' prefix.2 and so on. For example, entering "3,1" turns the rows "1.1" and "1.2" into
            ' "3.1" and "3.2". Rows without a dot keep their text and do not use up a number.
            For i As Integer = 0 To grdVOR.Rows.Count - 2
                Dim masSplit2 = Split(grdVOR.Rows(i).Cells(0).Value, ".")
                If masSplit2.Length > 1 AndAlso masSplit1.Length > 1 Then
                    grdVOR.Rows(i).Cells(0).Value = mestaNo & "." & nom
                    nom = nom + 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Each KeyUp handler copies its text box into a named column of the summary row chosen by the
    ''' selected tab's TabIndex minus one. Errors are ignored, so typing still works when that row
    ''' does not exist.
    ''' </summary>
    Private Sub txtTitul_KeyUp(sender As Object, e As EventArgs) Handles txtTitul.KeyUp
        Try
            F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells("colSved").Value = txtTitul.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtLot_KeyUp(sender As Object, e As EventArgs) Handles txtLot.KeyUp
        Try
            F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells("colSnaim").Value = txtLot.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtNaimen_KeyUp(sender As Object, e As EventArgs) Handles txtNaimen.KeyUp
        Try
            F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells("colSodjekt").Value = txtNaimen.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtObjekt_KeyUp(sender As Object, e As EventArgs) Handles txtObjekt.KeyUp
        Try
            F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells("colSlocal").Value = txtObjekt.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtShifr_KeyUp(sender As Object, e As EventArgs) Handles txtShifr.KeyUp
        Try
            F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells("colSshifr").Value = txtShifr.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtPrim_KeyUp(sender As Object, e As EventArgs) Handles txtPrim.KeyUp
        Try
            F_Convert.grdSvodka.Rows(F_Convert.tabResult.SelectedTab.TabIndex - 1).Cells("colSprim").Value = txtPrim.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grdVOR_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdVOR.CellFormatting
        ' Heading styling is applied only once the grid has more than five rows.
        If grdVOR.Rows.Count > 5 Then
            ' A row with a number in column 0 and any of columns 2 to 5 empty is shown one point
            ' larger and bold as a heading. Otherwise its font is reset to Nothing so it inherits
            ' the grid font. Rows with an empty column 0 are left as they are.
            Dim currentRow As DataGridViewRow = grdVOR.Rows(e.RowIndex)
            'Проверка пустоты первой колонки
            If Not currentRow.Cells(0).Value Is Nothing AndAlso currentRow.Cells(0).Value.ToString() <> "" Then
                'Проверяем пустые поля документа для заголовка
                If (String.IsNullOrEmpty(currentRow.Cells(2).Value?.ToString()) OrElse
                   String.IsNullOrEmpty(currentRow.Cells(3).Value?.ToString()) OrElse
                   String.IsNullOrEmpty(currentRow.Cells(4).Value?.ToString()) OrElse
                   String.IsNullOrEmpty(currentRow.Cells(5).Value?.ToString())) Then
                    'Толщина заголовка в разделах
                    currentRow.DefaultCellStyle.Font = New Font(Font.Name, Font.Size + 1, FontStyle.Bold)
                Else : currentRow.DefaultCellStyle.Font = Nothing
                End If
            End If
        End If

        'Проверка на совпадение цены между строками
        If e.ColumnIndex = 3 Then
            ' Получаем DataGridView
            Dim dataGridView As DataGridView = DirectCast(sender, DataGridView)
            ' Получаем значение в ячейке
            Dim cellValue As Object = dataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            ' Проверяем, что cellValue - число
            Try
                ' A quantity is shown red and bold when its absolute value exactly equals the one
                ' in the row above. For example, 5 under -5 matches. The comparison is exact
                ' Double equality.
                If cellValue IsNot Nothing AndAlso IsNumeric(cellValue) Then

                    Dim t1 As Double = Math.Abs(Convert.ToDouble(cellValue))

                    'Проверяем совпадает ли предыдущая строка
                    If e.RowIndex > 0 Then
                        Dim cellValue2 As Object = dataGridView.Rows(e.RowIndex - 1).Cells(e.ColumnIndex).Value
                        If cellValue2 IsNot Nothing AndAlso IsNumeric(cellValue2) Then
                            Dim t2 As Double = Math.Abs(Convert.ToDouble(cellValue2))

                            If t1 = t2 Then
                                e.CellStyle.ForeColor = Color.Red
                                e.CellStyle.Font = New Font(Font.Name, Font.Size + 1, FontStyle.Bold)
                            End If
                        End If
                    End If

                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Because the snapshot is taken before the edit begins, Undo restores the values from before
    ''' the edit. A snapshot is pushed on every edit start, even if nothing then changes.
    ''' </summary>
    Private Sub grdVOR_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles grdVOR.CellBeginEdit
        'Сохраняем состояние перед началом редактирования
        SaveCurrentState()

    End Sub

    ''' <summary>
    ''' With allText True, a cell whose whole text equals searchText is replaced. Otherwise every
    ''' occurrence inside the text is replaced. Matching is case-sensitive on each value's ToString,
    ''' so numeric cells can match and become strings. Changed cells turn yellow, and a Nothing
    ''' replacement changes nothing.
    ''' </summary>
    Public Sub FindAndReplaceInDataGridView(dgv As DataGridView, searchText As String, allText As Boolean, replaceText As String)

        For Each row As DataGridViewRow In dgv.Rows
            For Each cell As DataGridViewCell In row.Cells
                If Not allText Then
                    If cell.Value IsNot Nothing AndAlso cell.Value.ToString().Contains(searchText) Then
                        If replaceText IsNot Nothing Then
                            cell.Value = cell.Value.ToString().Replace(searchText, replaceText)
                            cell.Style.BackColor = Color.Yellow
                        End If
                    End If
                Else
                    If cell.Value IsNot Nothing AndAlso cell.Value.ToString() = searchText Then
                        If replaceText IsNot Nothing Then
                            cell.Value = replaceText
                            cell.Style.BackColor = Color.Yellow
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' DoubleBuffered is a protected property of Control, so it is set through reflection on the
    ''' Control type. This works for any control instance.
    ''' </summary>
    Public Shared Sub SetDoubleBuffered(ByVal control As Control)
        ' Включение двойной буферизации
        Dim type As Type = GetType(Control)
        type.InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.SetProperty, Nothing, control, New Object() {True})
    End Sub

    ''' <summary>
    ''' Hides the merge panel row until several rows are selected.
    ''' </summary>
    Private Sub UC_Result_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetDoubleBuffered(Me.grdVOR)
        tblMain.RowStyles(2).Height = 0
        tblSetSize()
    End Sub

    ''' <summary>
    ''' Aligns tblEdit's columns under grdVOR. Column 0 gets the row-header width and column i + 1
    ''' gets grid column i, so tblEdit needs one more column style than the grid has columns. For
    ''' example, a 40-pixel header plus columns totalling 600 makes tblOsnova 640 wide.
    ''' </summary>
    Private Sub tblSetSize()
        Dim width As Integer
        Dim height As Integer

        width = grdVOR.RowHeadersWidth

        tblEdit.ColumnStyles(0).Width = grdVOR.RowHeadersWidth
        For i As Integer = 0 To grdVOR.Columns.Count - 1
            tblEdit.ColumnStyles(i + 1).Width = grdVOR.Columns(i).Width

            width = width + grdVOR.Columns(i).Width
        Next

        tblOsnova.Width = width

        ' With several rows selected, the panel height follows the tallest selected row, plus the
        ' edit table's first row and 25 pixels.
        If grdVOR.SelectedRows.Count > 1 Then

            height = grdVOR.SelectedRows(0).Height
            'Находим максимальную строку
            For r As Integer = 1 To grdVOR.SelectedRows.Count - 1
                If grdVOR.SelectedRows(r).Height > height Then
                    height = grdVOR.SelectedRows(r).Height
                End If
            Next

            tblOsnova.Height = height + tblOsnova.RowStyles(0).Height
            tblMain.RowStyles(2).Height = height + tblEdit.RowStyles(0).Height + 25
        End If
    End Sub

    ''' <summary>
    ''' Fills the merge panel from the selected rows. A row with a Nothing name makes ToString
    ''' throw, and Exit Sub then leaves the totals below from the previous selection.
    ''' </summary>
    Private Sub grdVOR_SelectionChanged(sender As Object, e As EventArgs) Handles grdVOR.SelectionChanged

        If grdVOR.SelectedRows.Count > 1 Then

            tblSetSize()

            'Заполняем комбобокс номерами строк
            cmbSoedName.Items.Clear()
            For Each row As DataGridViewRow In grdVOR.SelectedRows
                Try
                    cmbSoedName.Items.Add(row.Cells(1).Value.ToString)
                Catch ex As Exception
                    Exit Sub
                End Try
            Next

            'Суммируем с четом знака, проверяем по абсолютным величинам
            Dim kol As Decimal = 0
            ' Quantities are summed as absolute values and then averaged. For example, 5 and -5
            ' give 10 / 2 = 5. Non-numeric quantities, or neighbours whose absolute values differ,
            ' colour the box and list the reasons in its tooltip.
            Dim errorText As String = ""

            For r As Integer = 0 To grdVOR.SelectedRows.Count - 1
                If IsNumeric(grdVOR.SelectedRows(r).Cells(3).Value) Then
                    kol = kol + Math.Abs(grdVOR.SelectedRows(r).Cells(3).Value)
                Else
                    If errorText <> "" Then errorText = errorText & vbNewLine
                    errorText = errorText & "Встречаются не числовые значения"
                End If

                'проверяем на схожие величины
                If r > 0 Then
                    Try
                        If Math.Abs(grdVOR.SelectedRows(r - 1).Cells(3).Value) <> Math.Abs(grdVOR.SelectedRows(r).Cells(3).Value) Then
                            If errorText <> "" Then errorText = errorText & vbNewLine
                            errorText = errorText & "Значения должны совпадать"
                        End If
                    Catch ex As Exception
                        If errorText <> "" Then errorText = errorText & vbNewLine
                        errorText = errorText & ex.Message
                    End Try

                End If

            Next
            txtSoedKol.Text = kol / grdVOR.SelectedRows.Count

            If errorText <> "" Then
                txtSoedKol.BackColor = Color.LightCoral
                ToolTip1.SetToolTip(txtSoedKol, errorText)
            Else
                txtSoedKol.BackColor = Color.White
                ToolTip1.SetToolTip(txtSoedKol, "")
            End If

            Dim sm As Decimal = 0
            errorText = ""
            ' Totals are summed with their signs. Non-numeric totals are skipped and flagged the
            ' same way.
            For r As Integer = 0 To grdVOR.SelectedRows.Count - 1
                If IsNumeric(grdVOR.SelectedRows(r).Cells(5).Value) Then
                    sm = sm + grdVOR.SelectedRows(r).Cells(5).Value
                Else
                    If errorText <> "" Then errorText = errorText & vbNewLine
                    errorText = errorText & "Встречаются не числовые значения"
                End If
            Next
            txtSoedSumm.Text = sm

            If errorText <> "" Then
                txtSoedSumm.BackColor = Color.LightCoral
                ToolTip1.SetToolTip(txtSoedSumm, errorText)
            Else
                txtSoedSumm.BackColor = Color.White
                ToolTip1.SetToolTip(txtSoedSumm, "")
            End If

            Try
                ' The unit price is total divided by the averaged quantity, rounded to four
                ' places. If either text fails to convert, 0 is shown.
                txtSoedEdinica.Text = Math.Round(CDbl(txtSoedSumm.Text) / (CDbl(txtSoedKol.Text)), 4)
            Catch ex As Exception
                txtSoedEdinica.Text = 0
            End Try

            If txtSoedName.Text = "" Then

                ' Choosing the first name raises SelectedIndexChanged, which fills the name and,
                ' if it is empty, the unit.
                cmbSoedName.SelectedIndex = 0

            End If

        Else
            ' A selection of one row or none hides the merge panel.
            tblMain.RowStyles(2).Height = 0
        End If
    End Sub

    ''' <summary>
    ''' The combo items were added in SelectedRows order, so the same index picks the row whose unit
    ''' (column 2) is copied. An existing unit text is kept.
    ''' </summary>
    Private Sub cmbSoedName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSoedName.SelectedIndexChanged
        txtSoedName.Text = cmbSoedName.Text
        If txtSoedIzm.Text = "" Then
            txtSoedIzm.Text = grdVOR.SelectedRows(cmbSoedName.SelectedIndex).Cells(2).Value
        End If

    End Sub

    Private Sub btnSoed_Click(sender As Object, e As EventArgs) Handles btnSoed.Click
        'Сохраняем номер первой выбранной строки
        Dim newid As String = grdVOR.SelectedRows(0).Cells(0).Value

        ' The panel texts are converted to Decimal here, so a non-numeric value throws before
        ' anything in the grid changes.
        Dim sumKol As Decimal = txtSoedKol.Text
        Dim sumEd As Decimal = txtSoedEdinica.Text
        Dim sumSm As Decimal = txtSoedSumm.Text

        ' The snapshot is taken before the rows are removed.
        SaveCurrentState()

        ' Rows are collected into a list first so that removing them does not change SelectedRows
        ' while it is being walked.
        Dim rowsForDeletion As New List(Of DataGridViewRow)()

        For Each dgvRow As DataGridViewRow In grdVOR.SelectedRows
            If Not dgvRow.IsNewRow Then ' Проверка на новую строку
                rowsForDeletion.Add(dgvRow) ' Добавляем строку в список для удаления
            End If
        Next

        ' Удаляем строки из списка
        For Each rowToDelete As DataGridViewRow In rowsForDeletion
            grdVOR.Rows.Remove(rowToDelete)
        Next

        'добавляем новые строки
        Dim values(grdVOR.ColumnCount - 1) As Object
        ' The merged row keeps the first selected row's number and takes its name, unit and
        ' figures from the panel. For example, three rows of quantity 5 with totals 100, 200 and
        ' 300 become one row with quantity 5, total 600 and unit price 120.
        values(0) = newid 'Вид затрат
        values(1) = txtSoedName.Text  'Объект
        values(2) = txtSoedIzm.Text 'Единица изм
        values(3) = sumKol
        values(4) = sumEd
        values(5) = sumSm

        ' The merged row is inserted at the current cell's row after the removal, and the array
        ' assumes at least six columns.
        grdVOR.Rows.Insert(grdVOR.CurrentCell.RowIndex, values)

    End Sub

    'Бибилиотека для работы с историей изменений
    Public Class StateManager

        ''' <summary>
        ''' Both stacks hold whole-grid snapshots. A new save clears redo, so redo only follows a
        ''' chain of Undo calls.
        ''' </summary>
        Private UndoStack As New Stack(Of DataGridViewState)
        Private RedoStack As New Stack(Of DataGridViewState)


        Public Sub SaveCurrentState(dgv As DataGridView)
            ' Сохраняем текущее состояние DataGridView в стек отмены
            UndoStack.Push(CopyDataGridViewState(dgv))
            ' Очищаем стек повторения, так как мы сделали новое изменение
            RedoStack.Clear()
            UpdateUndoRedoButtons()

        End Sub

        ''' <summary>
        ''' The current grid is pushed to redo before the older snapshot is restored, so Redo can
        ''' return to it. With an empty stack nothing happens.
        ''' </summary>
        Public Sub Undo(dgv As DataGridView)
            If UndoStack.Count > 0 Then
                ' Извлекаем состояние из стека отмены
                Dim previousState = UndoStack.Pop()
                ' Сохраняем текущее состояние в стек повторения
                RedoStack.Push(CopyDataGridViewState(dgv))
                ' Возвращаем DataGridView к предыдущему состоянию
                RestoreDataGridViewState(dgv, previousState)

                UpdateUndoRedoButtons()
            End If
        End Sub

        Public Sub Redo(dgv As DataGridView)
            If RedoStack.Count > 0 Then
                ' Извлекаем состояние из стека повторения
                Dim nextState = RedoStack.Pop()
                ' Сохраняем текущее состояние в стек отмены
                UndoStack.Push(CopyDataGridViewState(dgv))
                ' Возвращаем DataGridView к следующему состоянию
                RestoreDataGridViewState(dgv, nextState)

                UpdateUndoRedoButtons()
            End If
        End Sub

        ''' <summary>
        ''' Records the value and back colour of every cell, including the new-row placeholder.
        ''' Fonts, tooltips and row count are not recorded.
        ''' </summary>
        Private Function CopyDataGridViewState(dgv As DataGridView) As DataGridViewState
            Dim state As New DataGridViewState()

            For Each row As DataGridViewRow In dgv.Rows
                For Each cell As DataGridViewCell In row.Cells
                    ' Сохраняем значение ячейки и цвет фона
                    state.AddCellState(cell.RowIndex, cell.ColumnIndex, cell.Value, cell.Style.BackColor)
                Next
            Next
            Return state
        End Function

        ''' <summary>
        ''' Writes back values and colours only at positions that still exist. No rows or columns
        ''' are added or removed, so after a merge removes rows, cells past the current grid are
        ''' skipped and the grid keeps its fewer rows.
        ''' </summary>
        Private Sub RestoreDataGridViewState(dgv As DataGridView, state As DataGridViewState)
            ' Восстанавливаем состояние DataGridView из объекта DataGridViewState
            For Each cellState In state.CellStates
                Dim rowIndex As Integer = cellState.Key.Item1
                Dim colIndex As Integer = cellState.Key.Item2
                If rowIndex < dgv.Rows.Count Then
                    If colIndex < dgv.Columns.Count Then
                        dgv.Rows(rowIndex).Cells(colIndex).Value = cellState.Value.Item1
                        dgv.Rows(rowIndex).Cells(colIndex).Style.BackColor = cellState.Value.Item2
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Enables each button only while its stack holds at least one snapshot.
        ''' </summary>
        Public Sub UpdateUndoRedoButtons()
            F_Convert.tsUndo.Enabled = UndoStack.Count > 0
            F_Convert.tsRedo.Enabled = RedoStack.Count > 0
        End Sub
    End Class

    Public Class DataGridViewState
        ' Хранит состояние всех ячеек в DataGridView
        Public CellStates As Dictionary(Of Tuple(Of Integer, Integer), Tuple(Of Object, Color))

        ''' <summary>
        ''' Keys are (row, column) pairs and values are (cell value, back colour) pairs.
        ''' AddCellState overwrites an existing key, so each position is stored once.
        ''' </summary>
        Public Sub New()
            CellStates = New Dictionary(Of Tuple(Of Integer, Integer), Tuple(Of Object, Color))()
        End Sub

        Public Sub AddCellState(rowIndex As Integer, colIndex As Integer, value As Object, backColor As Color)
            Dim key As New Tuple(Of Integer, Integer)(rowIndex, colIndex)
            Dim state As New Tuple(Of Object, Color)(value, backColor)
            CellStates(key) = state
        End Sub
    End Class

End Class
