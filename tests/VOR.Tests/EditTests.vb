''' <summary>
''' UI tests of editing the result tables. Each opens generated estimates, acts through toolbar
''' buttons, key presses, the find form and the merge button, and checks grid cells, the summary
''' grid and messages. Most changes are followed by undo or redo to check that the earlier state
''' comes back. OpenStandard gives the common start, the standard estimate on its tab with its grid
''' focused, so toolbar and key actions reach that grid. The Ui collection keeps these tests from
''' running in parallel with each other.
''' </summary>
<Collection("Ui")>
Public Class EditTests
    ''' <summary>Стандартная смета открыта, её вкладка выбрана, таблица результата в фокусе.</summary>
    Private Function OpenStandard() As VOR.UC_Result
        Ui.Show()
        Ui.Open(Inputs.Rtf(Path.Combine(Inputs.Folder(), "a.rtf"), Inputs.Standard()))
        Ui.Main.tabResult.SelectedIndex = 1
        Dim uc = Ui.Result()
        ' Focus makes this grid the form's activeGrid, which the toolbar clipboard buttons and key
        ' presses act on.
        uc.grdVOR.Focus()
        Return uc
    End Function

    Private Function Cell(uc As VOR.UC_Result, row As Integer, column As Integer) As String
        ' Arguments are row then column, the reverse of the grid indexer; Convert.ToString turns
        ' Nothing and DBNull into an empty string.
        Return Convert.ToString(uc.grdVOR(column, row).Value)
    End Function

    <Fact>
    Public Sub Clipboard_CopyCutPasteAndDeleteOnTheActiveGrid()
        Ui.Run(Sub()
                   Dim uc = OpenStandard()
                   Dim grid = uc.grdVOR
                   Assert.Same(grid, Ui.Main.activeGrid)
                   grid.CurrentCell = grid(1, 1)
                   Ui.Press(Keys.Control Or Keys.C)
                   Assert.Contains("Разработка грунта", Clipboard.GetText())
                   grid.CurrentCell = grid(2, 1)
                   Ui.Main.tsCut.PerformClick()
                   Assert.Contains("м3", Clipboard.GetText())
                   Assert.Equal("", Cell(uc, 1, 2))
                   ' В режиме правки без выделенного текста копировать нечего.
                   grid.BeginEdit(False)
                   Ui.Main.tsCopy.PerformClick()
                   grid.EndEdit()
                   ' Строка из таблицы кончается переводом строки: ячейка ниже не затирается.
                   Clipboard.SetText("Засыпка" & vbTab & "т" & vbCrLf)
                   grid.CurrentCell = grid(1, 1)
                   Ui.Main.tsPaste.PerformClick()
                   ' Pasting at row 1, column 1 fills that cell and the one to its right from the
                   ' tab-separated text.
                   Assert.Equal({"Засыпка", "т", "Кладка стен"}, {Cell(uc, 1, 1), Cell(uc, 1, 2), Cell(uc, 2, 1)})
                   grid.CurrentCell = grid(1, 1)
                   Ui.Press(Keys.Delete)
                   Assert.Equal("", Cell(uc, 1, 1))
                   ' Undo reverses only the last step, the Delete, so the pasted text comes back
                   ' rather than the original name.
                   Ui.Press(Keys.Control Or Keys.Z)
                   Assert.Equal("Засыпка", Cell(uc, 1, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub UndoRedo_OfACellEdit()
        Ui.Run(Sub()
                   Dim uc = OpenStandard()
                   Ui.Edit(uc.grdVOR, 1, 1, "Разработка песка")
                   Assert.True(Ui.Main.tsUndo.Enabled)
                   Ui.Main.tsUndo.PerformClick()
                   Assert.Equal("Разработка грунта", Cell(uc, 1, 1))
                   Assert.True(Ui.Main.tsRedo.Enabled)
                   Ui.Main.tsRedo.PerformClick()
                   Assert.Equal("Разработка песка", Cell(uc, 1, 1))
                   Ui.Press(Keys.Control Or Keys.Z)
                   Assert.Equal("Разработка грунта", Cell(uc, 1, 1))
                   Ui.Press(Keys.Control Or Keys.H)
                   Assert.Equal("Разработка песка", Cell(uc, 1, 1))
               End Sub)
    End Sub

    <Fact>
    Public Sub FindAndReplace_InTheActiveResultTableIsUndoable()
        Ui.Run(Sub()
                   Dim uc = OpenStandard()
                   ' This button shows the F_Find form, which acts on whichever result tab is
                   ' selected.
                   Ui.Main.ToolStripButton2.PerformClick()
                   Dim find = VOR.My.MyProject.Forms.F_Find
                   Assert.True(find.Visible)
                   find.txtFind.Text = "грунта"
                   find.txtReplace.Text = "песка"
                   find.btnReplace.PerformClick()
                   Assert.Equal("Разработка песка", Cell(uc, 1, 1))
                   Assert.Equal(Drawing.Color.Yellow, uc.grdVOR(1, 1).Style.BackColor)
                   find.txtFind.Text = "м3"
                   find.txtReplace.Text = "куб.м"
                   ' chkAll is passed to FindAndReplaceInDataGridView; with it checked, both 'м3'
                   ' cells in column 2 are replaced.
                   find.chkAll.Checked = True
                   find.btnReplace.PerformClick()
                   Assert.Equal({"куб.м", "куб.м"}, {Cell(uc, 1, 2), Cell(uc, 2, 2)})
                   ' Each replace saved the state first, so two undos step back through both
                   ' replaces, newest first.
                   Ui.Main.tsUndo.PerformClick()
                   Assert.Equal("м3", Cell(uc, 1, 2))
                   Ui.Main.tsUndo.PerformClick()
                   Assert.Equal("Разработка грунта", Cell(uc, 1, 1))

                   find.txtFind.Text = ""
                   find.btnReplace.PerformClick()
                   Assert.Equal("Введите текст для поиска!", Ui.Messages.Last())
                   ' Tab 0 holds the summary grid, not a UC_Result, so the TryCast in F_Find gives
                   ' Nothing, the message is shown and the summary's '5' is left alone.
                   Ui.Main.tabResult.SelectedIndex = 0
                   find.txtFind.Text = "5"
                   find.btnReplace.PerformClick()
                   Assert.Equal("Нет данных на активной вкладке!", Ui.Messages.Last())
                   Assert.Equal("5", Ui.Main.grdSvodka(0, 0).Value)
                   find.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ResultEditing_CleansNumbersRecomputesRenumbersAndFillsSummary()
        Ui.Run(Sub()
                   Dim uc = OpenStandard()
                   ' Price is total over quantity: a quantity of 40 giving a price of 25 means row
                   ' 1's total is 1000.
                   Ui.Edit(uc.grdVOR, 1, 3, "40")
                   Assert.Equal(25.0, uc.grdVOR(4, 1).Value)
                   ' A total of 30000 giving a price of 2500 means row 2's quantity is 12.
                   Ui.Edit(uc.grdVOR, 2, 5, "30000")
                   Assert.Equal(2500.0, uc.grdVOR(4, 2).Value)
                   ' The sum 31 matches 1000 + 30000 counted in thousands, shown with three
                   ' decimals; the summary grid's column 2 shows the same value.
                   Assert.Equal("Сумма по смете: " & FormatNumber(31, 3), uc.InputSumm)
                   Assert.Equal(FormatNumber(31, 3), Ui.Main.grdSvodka(2, 0).Value)
                   ' A typed number is not kept: works are renumbered in row order, so row 1 reads
                   ' 3.1 again.
                   Ui.Edit(uc.grdVOR, 1, 0, "3,7")
                   Assert.Equal({"", "3.1", "3.2"}, Ui.Values(uc.grdVOR).Select(Function(r) r(0)))
                   Ui.Edit(uc.grdVOR, 0, 0, "Раздел")
                   Assert.Equal({"Раздел", "3.1", "3.2"}, Ui.Values(uc.grdVOR).Select(Function(r) r(0)))
                   uc.txtLot.Text = "Лот 7"
                   ' The summary's colSnaim is taken from txtLot on key-up.
                   Ui.Raise(uc.txtLot, "OnKeyUp", New KeyEventArgs(Keys.D7))
                   Assert.Equal("Лот 7", Ui.Main.grdSvodka.Rows(0).Cells("colSnaim").Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub MergeOfSelectedRows_KeepsMeanQuantityAndSummedTotal()
        Dim file As String = Inputs.Rtf(Path.Combine(Inputs.Folder(), "m.rtf"), Inputs.Estimate("ЛОКАЛЬНАЯ СМЕТА № 02-01-06", "Стены",
            Inputs.Work("1", "Кладка стен, м3", "12", "24000"),
            Inputs.Work("2", "Кладка перегородок, м3", "12", "6000"),
            Inputs.Work("3", "Штукатурка, м2", "50", "5000")))
        Ui.Run(Sub()
                   Ui.Show()
                   Ui.Open(file)
                   Ui.Main.tabResult.SelectedIndex = 1
                   Dim grid = Ui.Result().grdVOR
                   grid.CurrentCell = grid(0, 0)
                   grid.Rows(0).Selected = True
                   grid.Rows(1).Selected = True
                   Ui.Result().btnSoed.PerformClick()
                   Dim rows = Ui.Values(grid)
                   Assert.Equal(2, rows.Count)
                   ' Quantities 12 and 12 give the mean 12, totals 24000 + 6000 give 30000, and
                   ' the price is 30000 / 12 = 2500.
                   Assert.Equal({"м3", "12", "2500", "30000"}, rows(0).Skip(2))
                   Assert.Contains(rows(0)(1), {"Кладка стен", "Кладка перегородок"})
                   ' The third work keeps its number 6.3 even though it is now the second row.
                   Assert.Equal("6.3", rows(1)(0))
                   Ui.Main.tsUndo.PerformClick()
                   Assert.Equal("Кладка стен", Ui.Values(grid)(0)(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub RowsAndTabs_MoveInsertDeleteSortAndJump()
        Dim dir As String = Inputs.Folder()
        Dim files = {"a", "b", "c"}.Select(Function(n, i) Inputs.Rtf(Path.Combine(dir, n & ".rtf"),
            Inputs.Estimate("ЛОКАЛЬНАЯ СМЕТА № 02-01-0" & (i + 1), "Смета " & n, Inputs.Work("1", "Работа " & n & ", м2", "10", "100"), Inputs.Work("2", "Работа " & n & " вторая, м2", "20", "400")))).ToArray()
        Ui.Run(Sub()
                   Ui.Show()
                   Ui.Open(files)
                   Dim main = Ui.Main
                   main.grdSvodka.Focus()
                   main.grdSvodka.CurrentCell = main.grdSvodka(0, 0)
                   main.grdSvodka.Rows(0).Selected = True
                   main.tsDown.PerformClick()
                   ' Column 11 of the summary holds the file name; moving row 0 down swaps the
                   ' first two estimates.
                   Assert.Equal({"b.rtf", "a.rtf", "c.rtf"}, Ui.Values(main.grdSvodka).Select(Function(r) r(11)))
                   main.grdSvodka.ClearSelection()
                   main.grdSvodka.Rows(0).Selected = True
                   main.tsUp.PerformClick()
                   Assert.Equal("Невозможно переместить строку дальше.", Ui.Messages.Last())
                   main.grdSvodka.ClearSelection()
                   ' A current cell with no selected row gives the message below.
                   main.grdSvodka.CurrentCell = main.grdSvodka(1, 2)
                   main.tsUp.PerformClick()
                   Assert.Equal("Пожалуйста, выберите строку для перемещения.", Ui.Messages.Last())
                   main.tsSSort.PerformClick()
                   ' Sorting the tabs puts them in the summary's row order, after the summary tab.
                   Assert.Equal({"Сводка", "b.rtf", "a.rtf", "c.rtf"}, main.tabResult.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
                   Assert.Equal(4, main.cmbTab.Items.Count)
                   main.cmbTab.SelectedIndex = 3
                   Assert.Equal("c.rtf", main.tabResult.SelectedTab.Text)

                   Dim grid = Ui.Result().grdVOR
                   grid.Focus()
                   grid.CurrentCell = grid(1, 0)
                   ' The new empty row goes below the current row, at index 1.
                   main.tsAdd.PerformClick()
                   Assert.Equal(3, Ui.Values(grid).Count)
                   Assert.Equal("", Convert.ToString(grid(1, 1).Value))
                   grid.ClearSelection()
                   main.tsDel.PerformClick()
                   Assert.Equal("Необходимо выделить строку полностью", Ui.Messages.Last())
                   grid.Rows(0).Selected = True
                   main.tsDown.PerformClick()
                   ' Works are numbered from the last part of 02-01-03: the empty row now on top
                   ' gets no number, and the two works get 3.1 and 3.2.
                   Assert.Equal({"", "3.1", "3.2"}, Ui.Values(grid).Select(Function(r) r(0)))
                   grid.ClearSelection()
                   grid.Rows(2).Selected = True
                   main.tsDown.PerformClick()
                   Assert.Equal("Невозможно переместить строку дальше.", Ui.Messages.Last())
                   Assert.Equal({"", "3.1", "3.2"}, Ui.Values(grid).Select(Function(r) r(0)))
                   ' Row 2 is still selected from the step above, so rows 0 and 2 are both deleted
                   ' and one row is left.
                   grid.Rows(0).Selected = True
                   main.tsDel.PerformClick()
                   Assert.Equal({"3.1"}, Ui.Values(grid).Select(Function(r) r(0)))
               End Sub)
    End Sub
End Class
