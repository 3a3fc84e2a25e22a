''' <summary>
''' UI tests of the unit dictionary and its database. Each test builds input through Inputs, drives
''' the main form inside Ui.Run, and checks grids and messages. Dictionary rows go straight into the
''' grid's bound DataTable, are written out when focus leaves the grid, and are reread when their
''' tab is selected again. Steps therefore keep that order: open the tab, add or edit, leave the
''' grid, then convert or reopen. The Collection attribute puts these tests in xUnit's Ui
''' collection, whose tests never run in parallel with each other.
''' </summary>
<Collection("Ui")>
Public Class DictionaryTests
    ''' <summary>Вкладка открывается пользователем: таблица словаря перечитывается из базы.</summary>
    Private Sub OpenTab(tab As TabPage)
        ' Selecting another tab first turns the next assignment into a real change of selection,
        ' so the tab's selection handling runs even if that tab was already selected.
        Ui.Main.TabControl1.SelectedTab = Ui.Main.tabJornal
        Ui.Main.TabControl1.SelectedTab = tab
    End Sub

    ''' <summary>
    ''' Новая строка словаря в таблице, которую показывает грид: ввод в строку новой записи связанного
    ''' грида роняет DataGridView самого Mono (см. README).
    ''' </summary>
    Private Sub AddRow(grid As DataGridView, ParamArray values As String())
        ' Values fill the columns in order: search text, unit and factor, the same order in which
        ' koef rows are read back below.
        CType(grid.DataSource, DataTable).Rows.Add(values)
    End Sub

    ''' <summary>Фокус уходит из грида словаря: правки записываются в базу.</summary>
    Private Sub LeaveGrid(grid As DataGridView)
        ' The grid is focused first so that moving focus to tabResult is a real leave of the grid,
        ' even if it did not have focus before.
        grid.Focus()
        Ui.Main.tabResult.Focus()
    End Sub

    <Fact>
    Public Sub Convert_AppliesUnitAndTextRules()
        Dim file As String = Inputs.Rtf(Path.Combine(Inputs.Folder(), "r.rtf"), Inputs.Estimate("ЛОКАЛЬНАЯ СМЕТА № 02-01-03", "Армирование",
            Inputs.Work("1", "Арматура, т", "0,005", "500"),
            Inputs.Work("2", "Арматура крупная, т", "0,5", "5000"),
            Inputs.Work("3", "Болты  М12, шт.", "10", "300"),
            Inputs.Work("4", "Засыпка, 10 м3", "2", "600")))
        Ui.Run(Sub()
                   Ui.Show(fresh:=True)
                   Ui.Open(file)
                   ' Tab 0 is the summary, so index 1 is the first opened estimate.
                   Ui.Main.tabResult.SelectedIndex = 1
                   Dim rows = Ui.Values(Ui.Result().grdVOR)
                   ' 0,005 т becomes 5 кг with price 500 / 5 = 100. 0,5 т stays in tonnes with
                   ' price 5000 / 0,5 = 10000. The prefix 3 comes from the last part of 02-01-03.
                   Assert.Equal({"3.1", "Арматура", "кг", "5", "100", "500"}, rows(0))
                   Assert.Equal({"3.2", "Арматура крупная", "т", "0.5", "10000", "5000"}, rows(1))
                   ' The doubled space and the dot after шт are removed, and price is 300 / 10 =
                   ' 30; '10 м3' is kept because no rule converts it here.
                   Assert.Equal({"3.3", "Болты М12", "шт", "10", "30", "300"}, rows(2))
                   Assert.Equal({"3.4", "Засыпка", "10 м3", "2", "300", "600"}, rows(3))
               End Sub)
    End Sub

    <Fact>
    Public Sub KoefRowAddedByHand_ConvertsOnCheckAndDuplicateLeavesUnitsAlone()
        Dim file As String = Inputs.Rtf(Path.Combine(Inputs.Folder(), "z.rtf"), Inputs.Estimate("ЛОКАЛЬНАЯ СМЕТА № 02-01-04", "Засыпка",
            Inputs.Work("1", "Засыпка, 10 м3", "2", "600")))
        Ui.Run(Sub()
                   Ui.Show(fresh:=True)
                   Dim main = Ui.Main
                   Ui.Open(file)
                   main.tabResult.SelectedIndex = 1
                   OpenTab(main.tabDictionary)
                   ' With the rule '10 м3' to 'м3' at factor 10, quantity 2 becomes 20 and price
                   ' becomes 600 / 20 = 30, while the total stays 600.
                   AddRow(main.grdKoef, "10 м3", "м3", "10")
                   LeaveGrid(main.grdKoef)
                   main.btnConvertData.PerformClick()
                   Assert.Equal("Ищем", main.grdKoef.Columns(0).HeaderText)
                   Assert.Equal({"4.1", "Засыпка", "м3", "20", "30", "600"}, Ui.Values(Ui.Result().grdVOR)(0))
                   main.tsUndo.PerformClick()
                   Assert.Equal({"4.1", "Засыпка", "10 м3", "2", "300", "600"}, Ui.Values(Ui.Result().grdVOR)(0))

                   OpenTab(main.tabDictionary)
                   ' The second rule starts with empty search text and gets '10 м3' through a cell
                   ' edit, after which both rows with that text are marked yellow.
                   AddRow(main.grdKoef, "", "м3", "1000")
                   Ui.Edit(main.grdKoef, main.grdKoef.NewRowIndex - 1, 0, "10 м3")
                   Dim yellow = main.grdKoef.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells(0).Style.BackColor = Drawing.Color.Yellow).Select(Function(r) r.Cells(0).Value)
                   Assert.Equal({"10 м3", "10 м3"}, yellow)
                   LeaveGrid(main.grdKoef)
                   main.btnConvertData.PerformClick()
                   ' With two rules for the same unit, nothing is converted: the row keeps '10
                   ' м3', 2 and 300.
                   Assert.Equal({"4.1", "Засыпка", "10 м3", "2", "300", "600"}, Ui.Values(Ui.Result().grdVOR)(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub DictionaryEdits_AreSavedOnLeaveAndReadBackFromTheChosenDatabase()
        Dim other As String = Inputs.Folder()
        Ui.Run(Sub()
                   Ui.Show(fresh:=True)
                   Dim main = Ui.Main
                   ' Every edit below goes to this copy, so the database in RikFolder still holds
                   ' the old values at the end.
                   File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dictionary.mdb"), Path.Combine(other, "Dictionary.mdb"))
                   OpenTab(main.tabSetting)
                   main.Button3.PerformClick()
                   Ui.FileAnswer = other
                   main.Button4.PerformClick()
                   Assert.Equal("Выбрана новая папка с базой данных.", Ui.Messages.Last())
                   main.Button3.PerformClick()
                   Assert.DoesNotContain("Папка не найдена!", Ui.Messages)

                   OpenTab(main.tabSetting)
                   OpenTab(main.tabDictionary)
                   Ui.Edit(main.grdKoef, 0, 2, "99")
                   AddRow(main.grdKoef, "5 м", "м", "5")
                   main.grdKoef.Focus()
                   main.grdKoef.ClearSelection()
                   main.grdKoef.Rows(1).Selected = True
                   main.tsDel.PerformClick()
                   LeaveGrid(main.grdKoef)
                   OpenTab(main.tabZnak)
                   ' Правка ещё открыта, когда фокус уходит из грида.
                   main.grdZnak.CurrentCell = main.grdZnak(1, 0)
                   main.grdZnak.BeginEdit(True)
                   main.grdZnak.EditingControl.Text = "ШТ"
                   LeaveGrid(main.grdZnak)

                   OpenTab(main.tabDictionary)
                   Assert.Equal("Ищем", main.grdKoef.Columns(0).HeaderText)
                   Dim koef = Ui.Values(main.grdKoef)
                   Assert.Equal({"100 м3", "м3", "99"}, koef(0).Take(3))
                   Assert.DoesNotContain(koef, Function(r) r(0) = "1000 м3")
                   Assert.Contains(koef, Function(r) r(0) = "5 м" AndAlso r(2) = "5")
                   OpenTab(main.tabZnak)
                   Assert.Equal("ШТ", main.grdZnak.Rows(0).Cells(1).Value)

                   OpenTab(main.tabSetting)
                   ' Back on the first folder the edits are absent: 'шт' and 100, not 'ШТ' and 99.
                   Ui.FileAnswer = Ui.RikFolder
                   main.Button4.PerformClick()
                   OpenTab(main.tabZnak)
                   Assert.Equal("шт", main.grdZnak.Rows(0).Cells(1).Value)
                   OpenTab(main.tabDictionary)
                   Assert.Equal("100", main.grdKoef.Rows(0).Cells(2).Value.ToString())

                   OpenTab(main.tabSetting)
                   Ui.FileAnswer = Inputs.Folder()
                   main.Button4.PerformClick()
                   Assert.Equal("В указанной директории нет подходящей база данных.", Ui.Messages.Last())
               End Sub)
    End Sub
End Class
