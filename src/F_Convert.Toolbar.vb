' Event handlers for the converter form's toolbars, tabs and grids. Each result tab in tabResult
' holds a file path in its Tag, and tabs from index 1 up carry a UC_Result whose grid the edit
' buttons work on through activeGrid. Add and delete call SaveCurrentState on that control before
' changing rows, so its Undo and Redo can restore them. The summary grid grdSvodka drives both the
' XML export of all result tables and the tab reordering. The remaining handlers paint tabs by
' hand, collapse split panels, open external pages and build an HTML help table from the toolbar.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Partial Public Class F_Convert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reacts to a new result tab by showing its file, in a way that depends on which page of
    ''' TabControl1 is open: TabPage1 hands the Tag path to OpenRTF and ignores any error, tabView
    ''' loads the file into rtfView.
    ''' </summary>
    Private Sub tabResult_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabResult.SelectedIndexChanged
        If TabControl1.SelectedTab.Name = TabPage1.Name Then
            Try
                OpenRTF(tabResult.SelectedTab.Tag)
            Catch ex As Exception

            End Try
        End If

        If TabControl1.SelectedTab.Name = tabView.Name Then
            If File.Exists(tabResult.SelectedTab.Tag) Then

                Try
                    ' LoadFile with RichText throws on content that is not RTF; the catch turns
                    ' that into a notice in the viewer.
                    rtfView.LoadFile(tabResult.SelectedTab.Tag, RichTextBoxStreamType.RichText)
                Catch ex As Exception
                    rtfView.Text = "Тут можно просмотреть только RTF"
                End Try

            Else
                rtfView.Text = $"Указанный документ {tabResult.SelectedTab.Tag} не найден"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks DBNull cells in misty rose and all other cells in light cyan, so gaps in the opened
    ''' data stand out.
    ''' </summary>
    Private Sub grdOpen_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdOpen.CellFormatting

        If IsDBNull(e.Value) Then
            e.CellStyle.BackColor = Color.MistyRose
        Else
            e.CellStyle.BackColor = Color.LightCyan
        End If
    End Sub

    ''' <summary>
    ''' Paints each tab header by hand: the selected tab gets blue text on light gray, the others
    ''' black text on white, with the caption centred both ways inside the tab's rectangle.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim tabCtrl As TabControl = CType(sender, TabControl)
        Dim g As Graphics = e.Graphics
        Dim textBrush As Brush
        Dim tabBounds = tabCtrl.GetTabRect(e.Index)

        'Если таб - активный
        If e.Index = tabCtrl.SelectedIndex Then
            ' Only the brush and the StringFormat made here are disposed at the end; the Brushes.*
            ' fills are shared system brushes and are not disposed.
            textBrush = New SolidBrush(Color.Blue)
            g.FillRectangle(Brushes.LightGray, tabBounds)
        Else
            textBrush = New SolidBrush(Color.Black)
            g.FillRectangle(Brushes.White, tabBounds)
        End If

        Dim tabName = tabCtrl.TabPages(e.Index).Text

        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        g.DrawString(tabName, tabCtrl.Font, textBrush, tabBounds, sf)
        textBrush.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Same painting as TabControl1_DrawItem, applied to the result tabs.
    ''' </summary>
    Private Sub tabResult_DrawItem(sender As Object, e As DrawItemEventArgs) Handles tabResult.DrawItem
        Dim tabCtrl As TabControl = CType(sender, TabControl)
        Dim g As Graphics = e.Graphics
        Dim textBrush As Brush
        Dim tabBounds = tabCtrl.GetTabRect(e.Index)

        'Если таб - активный
        If e.Index = tabCtrl.SelectedIndex Then
            textBrush = New SolidBrush(Color.Blue)
            g.FillRectangle(Brushes.LightGray, tabBounds)
        Else
            textBrush = New SolidBrush(Color.Black)
            g.FillRectangle(Brushes.White, tabBounds)
        End If

        Dim tabName = tabCtrl.TabPages(e.Index).Text

        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        g.DrawString(tabName, tabCtrl.Font, textBrush, tabBounds, sf)
        textBrush.Dispose()
        sf.Dispose()
    End Sub

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        Process.Start("http://www.normativ.go.kg")
    End Sub

    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        Try
            Dim phoneNumber As String = "555000111"
            Dim msgText As String = "Привет! Я использую Ваше приложение для создания ВОР и хотел бы задать вопрос."
            ' The message is escaped so spaces, Cyrillic letters and punctuation survive as a
            ' query-string value.
            Dim encodedMessage As String = Uri.EscapeDataString(msgText)
            Dim url As String = $"https://web.whatsapp.com/send?phone={phoneNumber}&text={encodedMessage}"

            ' UseShellExecute hands the URL to the system's default handler, normally the browser.
            Process.Start(New ProcessStartInfo(url) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        Try
            Dim groupLink As String = "https://t.me/+ExampleGroupInvite"

            Process.Start(New ProcessStartInfo(groupLink) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Collapses the left panel so the right one fills the split container; ToolStripButton5 brings
    ''' both back.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        SplitContainer1.Panel1Collapsed = True
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        SplitContainer1.Panel2Collapsed = True
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Fills a help page with a table of the form's controls. Each non-separator toolbar item gets
    ''' a row with its icon, text and tooltip, then each TabControl1 page and the first result tab
    ''' get rows with no icon. The result replaces the placeholder paragraph in News\EncOrg.html,
    ''' which must already exist for ReadAllText to succeed.
    ''' </summary>
    Private Sub ExportToHTML()
        Dim htmlPath As String = Path.Combine(Application.StartupPath, "News\EncOrg.html")
        Dim newsFolder As String = Path.Combine(Application.StartupPath, "News")
        If Not Directory.Exists(newsFolder) Then Directory.CreateDirectory(newsFolder)

        Dim sb As New StringBuilder()
        sb.AppendLine("<style>")
        sb.AppendLine("table { width: 100%; border-collapse: collapse; }")
        sb.AppendLine("th, td { border: 1px solid black; padding: 8px; text-align: left; }")
        sb.AppendLine("th { background-color: #f2f2f2; }")
        sb.AppendLine("td:nth-child(3) { width: 100%; }")
        sb.AppendLine("</style></head><body>")
        sb.AppendLine("<table>")
        sb.AppendLine("<tr><th>Изображение</th><th>Название</th><th>Примечание</th></tr>")

        Dim htmlText As String

        ' Кнопки панели инструментов
        For Each item As ToolStripItem In ToolStrip1.Items
            If Not TypeOf item Is ToolStripSeparator Then
                Dim imagePath As String = ""
                If item.Image IsNot Nothing Then
                    imagePath = Path.Combine(newsFolder, item.Name & ".png")
                    ' Icons are written next to the HTML as <Name>.png so the relative img src
                    ' resolves; an existing file is kept and not overwritten.
                    If Not File.Exists(imagePath) Then item.Image.Save(imagePath, ImageFormat.Png)
                End If

                sb.AppendLine("<tr>")
                sb.AppendLine($"<td><img src='{item.Name}.png' width='32' height='32'></td>")
                sb.AppendLine($"<td>{item.Text}</td>")
                sb.AppendLine($"<td>{item.ToolTipText}</td>")
                sb.AppendLine("</tr>")
            End If
        Next

        ' Вкладки
        For Each page As TabPage In TabControl1.TabPages
            sb.AppendLine("<tr>")
            sb.AppendLine("<td></td>")
            sb.AppendLine($"<td>{page.Text}</td>")
            sb.AppendLine($"<td>{page.ToolTipText}</td>")
            sb.AppendLine("</tr>")
        Next

        sb.AppendLine("<tr>")
        sb.AppendLine("<td></td>")
        sb.AppendLine($"<td>{tabResult.TabPages(0).Text}</td>")
        sb.AppendLine($"<td>{tabResult.TabPages(0).ToolTipText}</td>")
        sb.AppendLine("</tr>")
        sb.AppendLine("</table>")

        htmlText = My.Computer.FileSystem.ReadAllText(htmlPath, Encoding.UTF8)
        ' Only the placeholder text is replaced, so the rest of the page stays intact; once it is
        ' gone, a later run finds nothing to replace.
        htmlText = Replace(htmlText, "<p>Вскоре появится</p>", sb.ToString())
        File.WriteAllText(htmlPath, htmlText, Encoding.UTF8)
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' Opens the same page that ExportToHTML writes, using the default program for HTML files.
        Process.Start(My.Application.Info.DirectoryPath & "\News\EncOrg.html")
    End Sub
    ''' <summary>
    ''' Saves every table to AllDataTables.xml in mainPuth, and does nothing while mainPuth is
    ''' empty. grdSvodka becomes MainTable. Each result tab i from 1 upward whose first control is a
    ''' UC_Result adds its table as Table_i, so a tab without one leaves a gap in the numbering (for
    ''' example Table_1, Table_3).
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If mainPuth <> "" Then
            Dim tableSvodka As New DataTable()

            For Each column As DataGridViewColumn In grdSvodka.Columns
                ' Columns are added by name only and so are string-typed; cell values are stored
                ' under that type.
                tableSvodka.Columns.Add(column.Name)
            Next

            For Each row As DataGridViewRow In grdSvodka.Rows
                If Not row.IsNewRow Then
                    Dim newRow As DataRow = tableSvodka.NewRow()
                    For i As Integer = 0 To grdSvodka.Columns.Count - 1
                        ' Empty cells (Nothing) are stored as DBNull, because a DataRow field
                        ' cannot hold Nothing.
                        newRow(i) = If(row.Cells(i).Value, DBNull.Value)
                    Next
                    tableSvodka.Rows.Add(newRow)
                End If
            Next

            Dim allData As New DataSet("AllDataTables")
            tableSvodka.TableName = "MainTable"
            allData.Tables.Add(tableSvodka)

            For i As Integer = 1 To tabResult.TabCount - 1
                Dim ucResult As UC_Result = TryCast(tabResult.TabPages(i).Controls(0), UC_Result)
                If ucResult IsNot Nothing Then
                    Dim dt As DataTable = ucResult.GetDataGridData()
                    dt.TableName = "Table_" & i
                    allData.Tables.Add(dt)
                End If
            Next

            ' WriteSchema puts the table structure in the file too, so the DataSet can be read
            ' back with the same tables and columns.
            allData.WriteXml(mainPuth & "\AllDataTables.xml", XmlWriteMode.WriteSchema)

            MessageBox.Show("Данные успешно сохранены в XML: " & mainPuth & "\AllDataTables.xml")
        End If


    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        F_Find.Show()
    End Sub
    ''' <summary>
    ''' Sizes the tab selector to the form width minus 900, clamped to 150..600: a width of 1000
    ''' gives 150, 1300 gives 400, and 2000 gives 600.
    ''' </summary>
    Private Sub F_Convert_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim newWidth As Integer = Me.Width - 900
        If newWidth < 150 Then newWidth = 150
        If newWidth > 600 Then newWidth = 600
        cmbTab.Width = newWidth
    End Sub

    Private Sub cmbTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTab.SelectedIndexChanged
        ' The combo's item positions are taken to match the result tabs' indexes one to one.
        tabResult.SelectedIndex = cmbTab.SelectedIndex
    End Sub

    Private Sub tsSSort_Click(sender As Object, e As EventArgs) Handles tsSSort.Click
        ' Проверяем, есть ли строки в grdSvodka
        If grdSvodka.Rows.Count = 0 Then Return

        ' Создаем список для сохранения вкладок в новом порядке
        Dim sortedTabs As New List(Of TabPage)()
        ' The first tab always stays in front, whatever the summary grid holds.
        sortedTabs.Add(tabResult.TabPages(0)) ' Добавляем первую вкладку

        ' Проходимся по строкам grdSvodka и находим соответствующие вкладки
        For Each row As DataGridViewRow In grdSvodka.Rows
            If row.Cells("colSPuth").Value IsNot Nothing Then
                ' Rows are matched to tabs by comparing the colSPuth text with the tab caption.
                ' Tabs whose caption matches no row are not added back after the clear below, so
                ' they drop out of the control.
                Dim tabNameToFind As String = row.Cells("colSPuth").Value.ToString()

                ' Находим вкладку по заголовку
                Dim matchingTab As TabPage = tabResult.TabPages.Cast(Of TabPage)().FirstOrDefault(Function(t) t.Text = tabNameToFind)

                ' Если вкладка найдена, добавляем её в список в нужном порядке
                If matchingTab IsNot Nothing Then
                    sortedTabs.Add(matchingTab)
                End If
            End If
        Next

        ' Очищаем TabControl и добавляем вкладки в новом порядке. Фокус сначала уходит со страниц:
        ' Mono падает, когда удаляется страница с гридом в фокусе.
        tabResult.Focus()
        tabResult.TabPages.Clear()
        tabResult.TabPages.AddRange(sortedTabs.ToArray())
        SortTab()
    End Sub

    Private Sub tsUp_Click(sender As Object, e As EventArgs) Handles tsUp.Click
        MoveRow(-1)
    End Sub

    Private Sub tsDown_Click(sender As Object, e As EventArgs) Handles tsDown.Click
        MoveRow(1)
    End Sub

    ''' <summary>
    ''' Moves the fully selected row of activeGrid up (-1) or down (+1) by removing it and inserting
    ''' it at the neighbouring index. Nothing happens when no cell is selected, and a selection of
    ''' cells without a whole row only gets a prompt.
    ''' </summary>
    Private Sub MoveRow(direction As Integer)
        If activeGrid IsNot Nothing AndAlso activeGrid.SelectedCells.Count > 0 Then

            If activeGrid.SelectedRows.Count = 0 Then
                MsgBox("Пожалуйста, выберите строку для перемещения.")
                Exit Sub
            End If

            Dim currentIndex As Integer = activeGrid.SelectedRows(0).Index
            Dim newIndex As Integer = currentIndex + direction

            ' The Or part binds first, so Rows(newIndex) is read only once the index is known to
            ' be in range. This also stops a row from being moved below the new-row placeholder.
            If newIndex < 0 Or newIndex >= activeGrid.Rows.Count OrElse activeGrid.Rows(newIndex).IsNewRow Then
                MsgBox("Невозможно переместить строку дальше.")
                Exit Sub
            End If

            Dim row As DataGridViewRow = activeGrid.Rows(currentIndex)
            activeGrid.Rows.RemoveAt(currentIndex)
            activeGrid.Rows.Insert(newIndex, row)
            ' The moved row is selected again so repeated clicks keep moving the same row.
            activeGrid.Rows(newIndex).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Inserts an empty row just below the current cell's row of activeGrid, after the selected
    ''' tab's UC_Result has stored its state for Undo.
    ''' </summary>
    Private Sub tsAdd_Click(sender As Object, e As EventArgs) Handles tsAdd.Click
        If activeGrid IsNot Nothing AndAlso activeGrid.SelectedCells.Count > 0 Then
            Dim uc As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
            If uc IsNot Nothing Then uc.SaveCurrentState()

            ' Вставляем пустую строку после текущей строки
            activeGrid.Rows.Insert(activeGrid.CurrentCell.RowIndex + 1)
        End If
    End Sub

    ''' <summary>
    ''' Deletes every fully selected row of activeGrid except the new-row placeholder; a selection
    ''' of cells without a whole row only gets a message.
    ''' </summary>
    Private Sub tsDel_Click(sender As Object, e As EventArgs) Handles tsDel.Click
        If activeGrid Is Nothing Then Exit Sub

        If activeGrid.SelectedRows.Count = 0 Then
            MsgBox("Необходимо выделить строку полностью", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Сохраняем текущее состояние перед удалением строки
        Dim uc As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
        If uc IsNot Nothing Then uc.SaveCurrentState()

        ' The rows are copied out first because deleting rows changes SelectedRows while it is
        ' being looped over.
        Dim rowsToDelete As New List(Of DataGridViewRow)()

        ' Сначала собираем строки для удаления
        For Each row As DataGridViewRow In activeGrid.SelectedRows
            If Not row.IsNewRow Then
                rowsToDelete.Add(row)
            End If
        Next

        ' Теперь удаляем выделенные строки
        For Each row As DataGridViewRow In rowsToDelete
            ' Строка связанного грида удаляется в источнике: так её удалит и SaveTable.
            Dim boundRow As DataRowView = TryCast(row.DataBoundItem, DataRowView)
            If boundRow IsNot Nothing Then boundRow.Delete() Else activeGrid.Rows.Remove(row)
        Next
    End Sub

    ''' <summary>
    ''' Undo and Redo belong to the UC_Result on the selected tab; a tab without one ignores the
    ''' button.
    ''' </summary>
    Private Sub tsUndo_Click(sender As Object, e As EventArgs) Handles tsUndo.Click
        Dim uc As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
        If uc IsNot Nothing Then uc.Undo()
    End Sub

    Private Sub tsRedo_Click(sender As Object, e As EventArgs) Handles tsRedo.Click
        Dim uc As UC_Result = TryCast(tabResult.TabPages(tabResult.SelectedIndex).Controls(0), UC_Result)
        If uc IsNot Nothing Then uc.Redo()
    End Sub
    Private Sub F_Convert_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        dbManager.CloseAll()
    End Sub

    ''' <summary>
    ''' Shared by grdKoef and grdZnak: after an edit in the first column, duplicates in that column
    ''' are highlighted in whichever of the two grids raised the event.
    ''' </summary>
    Private Sub grdZnak_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grdKoef.CellEndEdit, grdZnak.CellEndEdit
        If e.ColumnIndex = 0 Then
            HighlightDuplicates(0, DirectCast(sender, DataGridView))
        End If
    End Sub
End Class
