' Lets the user choose one or more files, clears the previous results, loads each file with
' Load_Table while logging a timestamped line per file, then rebuilds the page selector from the
' summary grid, which is why SortTab runs only after every file is loaded.
Partial Public Class F_Convert
    Inherits System.Windows.Forms.Form

    Private Sub tsOpen_Click(sender As Object, e As EventArgs) Handles tsOpen.Click
        Dim fdialg = New OpenFileDialog
        fdialg.Filter = "Форма 5 (*.rtf)|*.rtf|Форма 2 или форма 4 (*.xls;*.xlsx)|*.xls;*.xlsx|Текущее сохранение (*.xml)|*.xml|Все файлы (*.*)|*.*"
        fdialg.Title = "Выберите файл (файлы)"
        fdialg.Multiselect = True
        ' Cancelling returns before any existing results are cleared.
        If fdialg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim nm() As String
        nm = fdialg.FileNames
        TabControl1.SelectedTab = tabJornal
        mainPuth = System.IO.Path.GetDirectoryName(nm(0))
        ' Removes pages from the end so the remaining indices stay valid; page 0 is kept because
        ' SortTab reads its caption. Focus first leaves the pages: Mono fails when the focused grid's
        ' page is removed.
        tabResult.Focus()
        For i = (tabResult.TabCount - 1) To 1 Step -1
            tabResult.TabPages.RemoveAt(i)
        Next
        ' Unbinding first matters because Rows.Clear throws on a data-bound grid.
        grdSvodka.DataSource = Nothing
        grdSvodka.Rows.Clear()
        My.Application.DoEvents()
        ' Each log line is prepended, so the newest entry is shown at the top.
        rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " Открытие файлов" & vbCrLf & rtfReport.Text
        For i = 0 To nm.Length - 1
            rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & " " & Load_Table(nm(i)) & vbCrLf & rtfReport.Text
        Next
        SortTab()
        ' Index 0 always exists, since SortTab adds page 0's caption first.
        cmbTab.SelectedIndex = 0
        TabControl1.SelectedIndex = 0
    End Sub
    Private Sub SortTab()
        cmbTab.Items.Clear()
        cmbTab.Items.Add(tabResult.TabPages(0).Text)
        For i = 0 To grdSvodka.Rows.Count - 1
            ' Combo item i+1 corresponds to summary row i.
            cmbTab.Items.Add(String.Format("{0} - {1} - {2}", grdSvodka.Rows(i).Cells(0).Value, grdSvodka.Rows(i).Cells("colSved").Value, grdSvodka.Rows(i).Cells(1).Value))
        Next
    End Sub
End Class
