' Sets up the converter window and handles its clipboard, keyboard and settings actions. On load
' it checks that the dictionary database exists, copies in a newer bundled copy when needed, fills
' the dictionary grids and lists the installed fonts. Copy, cut, paste and Delete act on whichever
' grid last received focus, which the Enter and Leave handlers store in activeGrid. The settings
' tab keeps fonts, preset texts and sample-table column sizes in My.Settings, stored as a
' fixed-order list that the save and restore handlers must agree on. pathDB is the shared database
' path: load may reset it, the folder dialog changes it, and the settings save persists it.
Imports System.IO

Partial Public Class F_Convert
    Inherits System.Windows.Forms.Form

    Private Sub F_Convert_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetDoubleBuffered(grdOpen)
        grdSvodka.AutoGenerateColumns = False
        ' With owner drawing, the tab headers of both tab controls are painted by a DrawItem
        ' handler rather than by the control itself.
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        tabResult.DrawMode = TabDrawMode.OwnerDrawFixed
        ExportToHTML()
        ' The update check runs only when the current pathDB file is missing; in that case the
        ' path is reset to the copy in the user's Documents folder.
        If Not System.IO.File.Exists(pathDB) Then
            pathDB = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\RIK\Dictionary.mdb"
            Dim filePathOld As String = pathDB
            Dim filePathNew As String = My.Application.Info.DirectoryPath & "\Dictionary.mdb"
            Dim fileInfoOld As New FileInfo(filePathOld)
            Dim fileInfoNew As New FileInfo(filePathNew)
            ' A missing file reports the earliest possible write time, so a Documents copy that
            ' does not exist yet always counts as older and receives the bundled database.
            Dim dataOld As Date = fileInfoOld.LastWriteTime
            Dim dataNew As Date = fileInfoNew.LastWriteTime
            ' Example: if the bundled copy next to the program was written after the Documents
            ' copy, the Documents copy is backed up, then overwritten, and the new path is saved
            ' in settings.
            If dataOld < dataNew Then
                Try
                    ' A backup from an earlier update is replaced by the current database. The
                    ' backup must run before the overwrite below, or the user's data is lost.
                    FileIO.FileSystem.CopyFile(pathDB, pathDB & ".bak", True)
                    MsgBox("Сохранена копия Вашей базы.")
                Catch ex As Exception
                End Try

                FileIO.FileSystem.CopyFile(My.Application.Info.DirectoryPath & "\Dictionary.mdb", pathDB, True)
                My.Settings.dbPath = pathDB
                My.Settings.Save()
                MsgBox("База данных обновлена.")
            End If
        End If
        lblPuth.Text = pathDB

        ' The log starts with this single line, and later messages are put in front of it, so the
        ' newest entry is always at the top.
        rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " Приложение запущено"
        dbManager.OpenTable("koef", pathDB, "SELECT * FROM koef", grdKoef)
        ' The captions index fixed columns, so koef needs at least four columns and znak at least
        ' three; an older dictionary with fewer columns throws here and is reported in the log,
        ' while later setup still runs.
        Try
            grdKoef.Columns(0).HeaderText = "Ищем"
            grdKoef.Columns(0).Width = 300
            grdKoef.Columns(1).HeaderText = "Заменяем"
            grdKoef.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdKoef.Columns(2).HeaderText = "Множитель"
            grdKoef.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdKoef.Columns(3).HeaderText = "Дополнительное значение"
            grdKoef.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dbManager.OpenTable("znak", pathDB, "SELECT * FROM znak", grdZnak)
            grdZnak.Columns(0).HeaderText = "Ищем"
            grdZnak.Columns(0).Width = 250
            grdZnak.Columns(1).HeaderText = "Заменяем"
            grdZnak.Columns(1).Width = 250
            grdZnak.Columns(2).HeaderText = "Строка целиком"
        Catch ex As Exception
            rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " Используется устаревший словарь, будут ошибки преобразования" & vbCrLf & rtfReport.Text & vbCrLf
        End Try

        Dim families As Drawing.FontFamily() = Drawing.FontFamily.Families

        ' Each installed family is added to both lists, so the body font and the Excel font are
        ' chosen from the same set.
        For Each fam As Drawing.FontFamily In families
            cmbFont.Items.Add(fam.Name)
            cmbFontExcel.Items.Add(fam.Name)
        Next

        ' Each assignment can fire its change handler, and all four handlers write the same
        ' lblFontSample. The sample therefore ends up showing whichever font changed last, and
        ' until the sizes are set it uses the size already in the box.
        cmbFont.SelectedItem = My.Settings.mFont.Name
        cmbFontExcel.SelectedItem = My.Settings.mFontExcel.Name
        numFontSize.Value = My.Settings.mFont.Size
        numFontSizeExcel.Value = My.Settings.mFontExcel.Size

        ' With KeyPreview on, the form's KeyDown handler sees shortcuts before the focused grid or
        ' editor does.
        KeyPreview = True
        ' Outside the permitted year the open button is disabled and the status strip shows a
        ' notice; nothing else on the form is blocked here.
        If Now.Year <> 2026 Then
            tsOpen.Enabled = False
            tsReport.Text = "Вышло время использования. Обратитесь к системному администратору по электронной почте admin@support.example"
        End If
    End Sub
    ''' <summary>
    ''' Cells are grouped by their text with an ordinal, case-sensitive key. Example: values "A",
    ''' "a", "A" give yellow only to the two "A" cells. Empty and null cells are never marked, and
    ''' cells coloured by an earlier call are not cleared.
    ''' </summary>
    Private Sub HighlightDuplicates(columnIndex As Integer, grid As DataGridView)

        ' Словарь для хранения ячеек с одинаковыми значениями
        Dim duplicateCells As New Dictionary(Of String, List(Of DataGridViewCell))()

        ' Проходимся по всем строкам в DataGridView
        For Each row As DataGridViewRow In grid.Rows
            If row.IsNewRow Then Continue For ' Пропускаем последнюю строку для нового ряда

            Dim cell As DataGridViewCell = row.Cells(columnIndex)
            Dim cellValue As String = If(cell.Value IsNot Nothing, cell.Value.ToString(), "")

            ' Если ячейка с таким значением уже существует, добавляем её в список
            If Not String.IsNullOrEmpty(cellValue) Then
                If duplicateCells.ContainsKey(cellValue) Then
                    duplicateCells(cellValue).Add(cell)
                Else
                    duplicateCells(cellValue) = New List(Of DataGridViewCell)({cell})
                End If
            End If
        Next

        ' Проходим по найденным совпадениям и подсвечиваем их
        For Each cellKey As String In duplicateCells.Keys
            If duplicateCells(cellKey).Count > 1 Then ' Найдены дубликаты
                For Each cell As DataGridViewCell In duplicateCells(cellKey)
                    cell.Style.BackColor = Color.Yellow
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Only the first control on the selected result tab is used, and SaveCurrentState is called
    ''' before Convert_Data, in the same order as before a Delete.
    ''' </summary>
    Private Sub btnConvertData_Click(sender As Object, e As EventArgs) Handles btnConvertData.Click
        ' Конвертируем данные 
        If tabResult.SelectedTab IsNot Nothing Then
            Dim currentTabPage As TabPage = tabResult.SelectedTab
            Dim control As Control = currentTabPage.Controls(0)
            Dim customControl As UC_Result = TryCast(control, UC_Result)
            If customControl IsNot Nothing Then
                customControl.SaveCurrentState()
                customControl.Convert_Data()
            Else
                MessageBox.Show("Нет данных на активной вкладке!")
            End If

        Else
            MessageBox.Show("Нет активной вкладки!")
        End If

    End Sub
    Private Sub grdOpen_Enter(sender As Object, e As EventArgs) Handles grdOpen.Enter
        ' activeGrid is the target for every clipboard and Delete action. The open-file grid gets
        ' no sorting, moving, adding, deleting or undo buttons.
        activeGrid = grdOpen
        tsSSort.Enabled = False
        tsUp.Enabled = False
        tsDown.Enabled = False
        tsAdd.Enabled = False
        tsDel.Enabled = False
        tsUndo.Enabled = False
        tsRedo.Enabled = False
    End Sub
    ''' <summary>
    ''' Clearing activeGrid on Leave means that once no tracked grid has focus, the clipboard
    ''' shortcuts do nothing.
    ''' </summary>
    Private Sub grdOpen_Leave(sender As Object, e As EventArgs) Handles grdOpen.Leave
        activeGrid = Nothing
    End Sub
    Private Sub grdSvodka_Enter(sender As Object, e As EventArgs) Handles grdSvodka.Enter
        activeGrid = grdSvodka
        tsSSort.Enabled = True
        tsAdd.Enabled = False
        tsUp.Enabled = True
        tsDown.Enabled = True
        tsDel.Enabled = False
        tsUndo.Enabled = False
        tsRedo.Enabled = False
    End Sub
    Private Sub grdSvodka_Leave(sender As Object, e As EventArgs) Handles grdSvodka.Leave
        activeGrid = Nothing
    End Sub
    Private Sub grdKoef_Enter(sender As Object, e As EventArgs) Handles grdKoef.Enter
        activeGrid = grdKoef
    End Sub
    Private Sub grdKoef_Leave(sender As Object, e As EventArgs) Handles grdKoef.Leave
        activeGrid = Nothing
        ' The edit is committed in the grid, the current cell is released and the binding's
        ' pending edit is ended, so the row value reaches the data source before SaveTable runs.
        grdKoef.EndEdit()
        grdKoef.CurrentCell = Nothing
        Me.BindingContext(grdKoef.DataSource).EndCurrentEdit()
        dbManager.SaveTable("koef")
    End Sub
    Private Sub grdZnak_Enter(sender As Object, e As EventArgs) Handles grdZnak.Enter
        activeGrid = grdZnak
    End Sub
    Private Sub grdZnak_Leave(sender As Object, e As EventArgs) Handles grdZnak.Leave
        activeGrid = Nothing
        ' Here SaveTable runs straight away, without the commit steps used for grdKoef.
        dbManager.SaveTable("znak")
    End Sub
    ''' <summary>
    ''' In edit mode only the text selected in a TextBox editor is copied. Other editor types, or no
    ''' selected text, copy nothing.
    ''' </summary>
    Private Sub tsCopy_Click(sender As Object, e As EventArgs) Handles tsCopy.Click
        If activeGrid IsNot Nothing AndAlso activeGrid.SelectedCells.Count > 0 Then
            If activeGrid.IsCurrentCellInEditMode Then
                ' Если текущая ячейка в режиме редактирования, получаем элемент управления редактированием
                Dim editingControl As Control = activeGrid.EditingControl


                ' Проверяем, является ли элемент управления текстовым полем
                If TypeOf editingControl Is TextBox Then
                    ' Получаем выделенный текст в текущем текстовом поле
                    Dim selectedText As String = DirectCast(editingControl, TextBox).SelectedText
                    ' Копируем выделенный текст в буфер обмена; пустой текст буфер не принимает
                    If selectedText <> "" Then Clipboard.SetText(selectedText)
                End If
            Else
                ' Копируем содержимое выделенных ячеек в буфер обмена
                Clipboard.SetDataObject(activeGrid.GetClipboardContent())

            End If
        Else
            ' Если таблица не в фокусе или нет выделенных ячеек, ничего не делаем
        End If
    End Sub
    Private Sub tsCut_Click(sender As Object, e As EventArgs) Handles tsCut.Click
        ' Cut works only outside edit mode: the selection is copied first, then cleared.
        If activeGrid IsNot Nothing AndAlso activeGrid.SelectedCells.Count > 0 Then
            If activeGrid.IsCurrentCellInEditMode Then
                ' Если текущая ячейка в режиме редактирования, вырезание текста не поддерживается
            Else
                ' Копируем содержимое выделенных ячеек в буфер обмена
                Clipboard.SetDataObject(activeGrid.GetClipboardContent())

                ' Очищаем содержимое выделенных ячеек
                Dim selectedCellCount As Integer = activeGrid.GetCellCount(DataGridViewElementStates.Selected)
                If selectedCellCount > 0 Then
                    ' When every cell is selected, only a message is shown and nothing is cleared;
                    ' otherwise each selected cell is set to Nothing by index.
                    If activeGrid.AreAllCellsSelected(True) Then
                        MessageBox.Show("All cells are selected", "Selected Cells")
                    Else
                        Dim i As Integer
                        For i = 0 To selectedCellCount - 1
                            activeGrid.SelectedCells.Item(i).Value = Nothing
                        Next
                    End If
                End If

            End If
        Else

        End If
    End Sub

    Private Sub tsPaste_Click(sender As Object, e As EventArgs) Handles tsPaste.Click
        If activeGrid IsNot Nothing AndAlso Clipboard.ContainsText() Then
            If activeGrid.IsCurrentCellInEditMode Then
                ' Если текущая ячейка в режиме редактирования, то не выполняем вставку, чтобы избежать конфликтов
            Else
                ' Получаем текст из буфера обмена
                Dim clipboardText As String = Clipboard.GetText()
                ' Таблицы завершают каждую строку переводом строки: последний не даёт пустой строки
                If clipboardText.EndsWith(vbCrLf) Then clipboardText = clipboardText.Substring(0, clipboardText.Length - 2)

                ' Получаем текущую ячейку в таблице
                Dim outCol As Integer = activeGrid.CurrentCell.ColumnIndex
                Dim outRow As Integer = activeGrid.CurrentCell.RowIndex

                ' Получаем количество столбцов и строк в таблице
                Dim maxColumns As Integer = activeGrid.Columns.Count
                Dim maxRows As Integer = activeGrid.Rows.Count

                ' Разбиваем текст на строки и столбцы
                Dim rows As String() = clipboardText.Split(New String() {vbCrLf}, StringSplitOptions.None)
                ' Pasting starts at the current cell and fills right and down. Example: on a
                ' 3-column grid with the current cell at column 1, row 2, "a b / c d" fills
                ' columns 1 and 2 of rows 2 and 3. On a 2-column grid "b" and "d" are dropped. No
                ' rows are ever added.
                For Each row As String In rows
                    Dim col As Integer = outCol
                    Dim columns As String() = row.Split(New Char() {CChar(vbTab)}, StringSplitOptions.None)
                    For Each cell As String In columns
                        If col >= maxColumns Then Exit For ' Прерываем цикл, если достигнут последний столбец
                        activeGrid(col, outRow).Value = cell
                        col += 1
                    Next
                    outRow += 1
                    If outRow >= maxRows Then Exit For ' Прерываем цикл, если достигнута последняя строка
                Next
            End If
        End If
    End Sub
    Private Sub F_Convert_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+C, Ctrl+X and Ctrl+V go through the toolbar buttons, so keys and buttons share the
        ' same activeGrid checks.
        If e.Control AndAlso e.KeyCode = Keys.C Then
            tsCopy.PerformClick()
            e.Handled = True
        End If
        If e.Control AndAlso e.KeyCode = Keys.X Then
            tsCut.PerformClick()
            e.Handled = True
        End If
        If e.Control AndAlso e.KeyCode = Keys.V Then
            tsPaste.PerformClick()
            e.Handled = True
        End If
        ' The result tab's state is saved before the cells are cleared, and read-only cells keep
        ' their values. Delete is marked handled even when no grid is active.
        If e.KeyCode = Keys.Delete Then
            If activeGrid IsNot Nothing AndAlso activeGrid.SelectedCells.Count > 0 Then
                Dim customControl As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
                If customControl IsNot Nothing Then
                    customControl.SaveCurrentState()
                End If
                For Each cell As DataGridViewCell In activeGrid.SelectedCells
                    If Not cell.ReadOnly Then
                        cell.Value = Nothing
                    End If
                Next
            End If
            e.Handled = True
        End If
        ' Ctrl+Z undoes and Ctrl+H redoes on the user control of the selected result tab; other
        ' tabs' controls are ignored.
        If e.Control AndAlso e.KeyCode = Keys.Z Then
            Dim customControl As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
            If customControl IsNot Nothing Then
                customControl.Undo()
            End If
            e.Handled = True
        End If
        If e.Control AndAlso e.KeyCode = Keys.H Then
            Dim customControl As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
            If customControl IsNot Nothing Then
                customControl.Redo()
            End If
            e.Handled = True
        End If
    End Sub
    Private Sub cmbFont_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFont.SelectedIndexChanged
        If cmbFont.SelectedItem IsNot Nothing Then
            ' Convert.ToInt32 rounds a decimal half to even: a size of 10.5 becomes 10 and 11.5
            ' becomes 12.
            Dim newFont As New Font(cmbFont.SelectedItem.ToString, Convert.ToInt32(numFontSize.Value))
            lblFontSample.Font = newFont
        End If
    End Sub
    Private Sub numFontSize_ValueChanged(sender As Object, e As EventArgs) Handles numFontSize.ValueChanged
        If cmbFont.SelectedItem IsNot Nothing Then
            Dim newFont As New Font(cmbFont.SelectedItem.ToString, Convert.ToInt32(numFontSize.Value))
            lblFontSample.Font = newFont
        End If
    End Sub
    Private Sub cmbFontExcel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFontExcel.SelectedIndexChanged
        If cmbFontExcel.SelectedItem IsNot Nothing Then
            Dim newFont As New Font(cmbFontExcel.SelectedItem.ToString, Convert.ToInt32(numFontSizeExcel.Value))
            lblFontSample.Font = newFont
        End If
    End Sub
    Private Sub numFontSizeExcel_ValueChanged(sender As Object, e As EventArgs) Handles numFontSizeExcel.ValueChanged
        If cmbFontExcel.SelectedItem IsNot Nothing Then
            Dim newFont As New Font(cmbFontExcel.SelectedItem.ToString, Convert.ToInt32(numFontSizeExcel.Value))
            lblFontSample.Font = newFont
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'сохраняем текущий шрифт как выбранный
        If cmbFont.SelectedItem IsNot Nothing Then
            Dim newFont As New Font(cmbFont.SelectedItem.ToString, Convert.ToInt32(numFontSize.Value))
            ' Setting the form's Font also changes the font of each child control that has no font
            ' of its own.
            Font = newFont
            My.Settings.mFont = newFont
            ' Шрифт Excel, которого нет в системе, не выбран в списке: сохранённый остаётся.
            If cmbFontExcel.SelectedItem IsNot Nothing Then
                Dim newFontExcel As New Font(cmbFontExcel.SelectedItem.ToString, Convert.ToInt32(numFontSizeExcel.Value))
                My.Settings.mFontExcel = newFontExcel
            End If

            ' The 17 entries keep a fixed order: five header texts at 0 to 4, six column captions
            ' at 5 to 10 and six column widths in millimetres at 11 to 16. Both restore handlers
            ' read them back by these indexes.
            Dim myCollection = My.Settings.TextList
            myCollection.Clear()

            myCollection.Add(txtTitul.Text)
            myCollection.Add(txtLot.Text)
            myCollection.Add(txtNaimen.Text)
            myCollection.Add(txtObject.Text)
            myCollection.Add(txtPrim.Text)
            myCollection.Add(txtS1.Text)
            myCollection.Add(txtS2.Text)
            myCollection.Add(txtS3.Text)
            myCollection.Add(txtS4.Text)
            myCollection.Add(txtS5.Text)
            myCollection.Add(txtS6.Text)
            myCollection.Add(numS1.Value)
            myCollection.Add(numS2.Value)
            myCollection.Add(numS3.Value)
            myCollection.Add(numS4.Value)
            myCollection.Add(numS5.Value)
            myCollection.Add(numS6.Value)
            ' Mono saves a collection setting only when it is assigned, not when it is changed in place.
            My.Settings.TextList = myCollection
            myCollection = Nothing
            ' pathDB reaches settings only here, so a folder picked with Button4 is remembered
            ' only after this save.
            My.Settings.dbPath = pathDB
            My.Settings.Save()

        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'сброс шрифта на сохраненный ранее
        cmbFont.SelectedItem = My.Settings.mFont.Name
        cmbFontExcel.SelectedItem = My.Settings.mFontExcel.Name
        numFontSize.Value = My.Settings.mFont.Size
        Dim myCollection = My.Settings.TextList

        ' An entry missing from a short list throws inside the Try. Texts assigned before the
        ' failing index stay filled, and the error goes to the top of the log.
        If myCollection.Count > 1 Then
            Try
                txtTitul.Text = myCollection(0)
                txtLot.Text = myCollection(1)
                txtNaimen.Text = myCollection(2)
                txtObject.Text = myCollection(3)
                txtPrim.Text = myCollection(4)
                txtS1.Text = myCollection(5)
                txtS2.Text = myCollection(6)
                txtS3.Text = myCollection(7)
                txtS4.Text = myCollection(8)
                txtS5.Text = myCollection(9)
                txtS6.Text = myCollection(10)
                numS1.Value = myCollection(11)
                numS2.Value = myCollection(12)
                numS3.Value = myCollection(13)
                numS4.Value = myCollection(14)
                numS5.Value = myCollection(15)
                numS6.Value = myCollection(16)
            Catch ex As Exception
                rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " Загрузка из настроек." & ex.Message & vbCrLf & rtfReport.Text
            End Try
        Else
            rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " В настройках нет предъустановок." & vbCrLf & rtfReport.Text
        End If
        myCollection = Nothing
        ' This shows the saved path, which can differ from the pathDB in use until Button1 saves
        ' it again.
        lblPuth.Text = My.Settings.dbPath
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The sample table is drawn first with the current values. Loading the captions and widths
        ' then fires txtS1_TextChanged, which redraws it, so the sample ends up matching the
        ' loaded presets.
        If TabControl1.SelectedIndex = tabSetting.TabIndex Then
            FormatTableSet()
            Dim myCollection = My.Settings.TextList
            Try
                If myCollection.Count > 0 Then
                    txtTitul.Text = myCollection(0)
                    txtLot.Text = myCollection(1)
                    txtNaimen.Text = myCollection(2)
                    txtObject.Text = myCollection(3)
                    txtPrim.Text = myCollection(4)
                    txtS1.Text = myCollection(5)
                    txtS2.Text = myCollection(6)
                    txtS3.Text = myCollection(7)
                    txtS4.Text = myCollection(8)
                    txtS5.Text = myCollection(9)
                    txtS6.Text = myCollection(10)
                    numS1.Value = myCollection(11)
                    numS2.Value = myCollection(12)
                    numS3.Value = myCollection(13)
                    numS4.Value = myCollection(14)
                    numS5.Value = myCollection(15)
                    numS6.Value = myCollection(16)
                Else
                    rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " В настройках нет предъустановок." & vbCrLf & rtfReport.Text
                End If
            Catch ex As Exception
                rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " Загрузка из настроек. Ошибка: " & ex.Message & vbCrLf & rtfReport.Text
            End Try

            myCollection = Nothing
        End If
        ' Both dictionary grids are reloaded from pathDB when their tab is shown, so a database
        ' picked with Button4 appears on the next tab switch.
        If TabControl1.SelectedIndex = tabDictionary.TabIndex Then dbManager.OpenTable("koef", pathDB, "SELECT * FROM koef", grdKoef)
        If TabControl1.SelectedTab Is tabZnak Then dbManager.OpenTable("znak", pathDB, "SELECT * FROM znak", grdZnak)
    End Sub
    Public Function MmToPx(ByVal mm As Double) As Integer
        ' Получаем DPI экрана
        Dim g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
        Dim dpi As Single = g.DpiX
        g.Dispose()

        ' Конвертируем мм в пиксели
        Dim pixels As Integer = CInt(mm * (dpi / 25.4))

        Return pixels
    End Function
    ''' <summary>
    ''' grdSample must already have at least six columns. A width below the column's minimum is
    ''' raised to it, as .NET does; Mono throws instead.
    ''' </summary>
    Private Sub FormatTableSet()
        ' Each of the six columns takes its caption from txtS1 to txtS6 and its width from numS1
        ' to numS6. The rows are replaced with two empty ones so the header layout can be seen.
        With grdSample
            .Columns(0).HeaderText = txtS1.Text
            .Columns(0).Width = Math.Max(.Columns(0).MinimumWidth, MmToPx(numS1.Value))
            .Columns(1).HeaderText = txtS2.Text
            .Columns(1).Width = Math.Max(.Columns(1).MinimumWidth, MmToPx(numS2.Value))
            .Columns(2).HeaderText = txtS3.Text
            .Columns(2).Width = Math.Max(.Columns(2).MinimumWidth, MmToPx(numS3.Value))
            .Columns(3).HeaderText = txtS4.Text
            .Columns(3).Width = Math.Max(.Columns(3).MinimumWidth, MmToPx(numS4.Value))
            .Columns(4).HeaderText = txtS5.Text
            .Columns(4).Width = Math.Max(.Columns(4).MinimumWidth, MmToPx(numS5.Value))
            .Columns(5).HeaderText = txtS6.Text
            .Columns(5).Width = Math.Max(.Columns(5).MinimumWidth, MmToPx(numS6.Value))
            .Rows.Clear()
            .Rows.Add()
            .Rows.Add()
        End With
        ' The total counts only millimetres, with no pixels and no minimum widths. Example: six
        ' columns of 30 mm report 180 mm.
        lblList.Text = String.Format("Ширина таблицы составляет {0}мм, но не забывайте про поля печати", numS1.Value + numS2.Value + numS3.Value + numS4.Value + numS5.Value + numS6.Value)
    End Sub

    ''' <summary>
    ''' One handler serves all twelve caption and width controls, so every keystroke or width change
    ''' redraws the sample table.
    ''' </summary>
    Private Sub txtS1_TextChanged(sender As Object, e As EventArgs) Handles txtS6.TextChanged, txtS5.TextChanged, txtS4.TextChanged, txtS3.TextChanged, txtS2.TextChanged, txtS1.TextChanged, numS6.ValueChanged, numS5.ValueChanged, numS4.ValueChanged, numS3.ValueChanged, numS2.ValueChanged, numS1.ValueChanged

        FormatTableSet()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Проверка на существование папки
        Dim currentPath As String = Path.GetDirectoryName(pathDB)
        ' Explorer is opened only when the folder of the database in use exists.
        If Directory.Exists(currentPath) Then
            Process.Start("explorer.exe", currentPath)
        Else
            MessageBox.Show("Папка не найдена!")
        End If
    End Sub

    ''' <summary>
    ''' A folder is accepted only if it holds a Dictionary.mdb. pathDB then points to that file,
    ''' while the label shows only the folder.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim browser As New FolderBrowserDialog()
        Dim selectedPath As String

        ' Диалоговое окно для выбора папки
        If browser.ShowDialog() = DialogResult.OK Then
            selectedPath = browser.SelectedPath
            If File.Exists(selectedPath & "\Dictionary.mdb") Then
                pathDB = selectedPath & "\Dictionary.mdb"
                lblPuth.Text = selectedPath
                MsgBox("Выбрана новая папка с базой данных.")
            Else
                MsgBox("В указанной директории нет подходящей база данных.")
            End If
        End If
    End Sub
End Class
