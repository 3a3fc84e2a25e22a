''' <summary>
''' Tests the settings tab and the layout buttons of the main form. The first test empties the
''' shared preset list, saves the form values with Button1 after choosing the dictionary folder in
''' Button4's folder dialog, reloads user settings as a new start would and restores them with
''' Button2, then reopens the window to check the saved dictionary path. Settings are shared by
''' every test of the "Ui" collection, so the test ends with an empty preset list and a blank path.
''' The second test checks that toolbar buttons collapse either split panel and show both again.
''' </summary>
<Collection("Ui")>
Public Class SettingsTests
    <Fact>
    Public Sub Settings_SaveRestoreAndSampleTable()
        Dim other As String = Inputs.Folder()
        ' The copy makes "other" a folder that already holds Dictionary.mdb, so choosing it yields
        ' a usable database path.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dictionary.mdb"), Path.Combine(other, "Dictionary.mdb"))
        Ui.Run(Sub()
                   Ui.Show()
                   Dim main = Ui.Main
                   Dim texts = VOR.My.MySettings.Default.TextList
                   texts.Clear()
                   main.TabControl1.SelectedTab = main.tabSetting
                   main.Button2.PerformClick()
                   Assert.Contains("В настройках нет предъустановок.", main.rtfReport.Text)

                   main.cmbFont.SelectedIndex = 0
                   ' Шрифт Excel из настроек не установлен: в списке ничего не выбрано.
                   main.cmbFontExcel.SelectedIndex = -1
                   main.txtTitul.Text = "Ведомость № "
                   main.txtS1.Text = "№"
                   main.numS1.Value = 12
                   Assert.Equal("№", main.grdSample.Columns(0).HeaderText)
                   ' The sample grid column follows the width entered in millimetres, converted to
                   ' pixels by MmToPx.
                   Assert.Equal(main.MmToPx(12), main.grdSample.Columns(0).Width)
                   Assert.StartsWith("Ширина таблицы составляет 163мм", main.lblList.Text)
                   Ui.FileAnswer = other
                   main.Button4.PerformClick()
                   main.Button1.PerformClick()
                   ' Starting from an empty list, one save leaves 17 entries.
                   Assert.Equal(17, texts.Count)
                   Assert.Equal(main.cmbFont.Items(0), VOR.My.MySettings.Default.mFont.Name)
                   Assert.Equal(other & "\Dictionary.mdb", VOR.My.MySettings.Default.dbPath)

                   main.txtTitul.Text = "другое"
                   main.numS1.Value = 30
                   ' Настройки перечитываются из user.config, как при новом запуске.
                   VOR.My.MySettings.Default.Reload()
                   ' TextList is fetched again after Reload so that the edits below act on the
                   ' list the settings now hold.
                   texts = VOR.My.MySettings.Default.TextList
                   main.Button2.PerformClick()
                   Assert.Equal("Ведомость № ", main.txtTitul.Text)
                   Assert.Equal("№", main.txtS1.Text)
                   Assert.Equal(12D, main.numS1.Value)

                   ' With the list cut to its first three entries, the report must still mention
                   ' loading from settings.
                   While texts.Count > 3
                       texts.RemoveAt(3)
                   End While
                   main.Button2.PerformClick()
                   Assert.Contains("Загрузка из настроек.", main.rtfReport.Text)
                   texts.Clear()
                   main.Close()
                   Ui.Show()
                   Assert.Equal(other & "\Dictionary.mdb", Ui.Main.pathDB)
                   ' Blank path so later tests start without a saved dictionary location.
                   VOR.My.MySettings.Default.dbPath = ""
                   Ui.Main.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Layout_ShowsRightOrLeftPartAndRestores()
        Ui.Run(Sub()
                   Ui.Show()
                   Dim split = Ui.Main.SplitContainer1
                   ' ToolStripButton4 collapses the left panel, 6 the right one, and 5 shows both;
                   ' 5 is pressed before 6 so that 6 starts from both panels shown.
                   Ui.Main.ToolStripButton4.PerformClick()
                   Assert.True(split.Panel1Collapsed)
                   Ui.Main.ToolStripButton5.PerformClick()
                   Ui.Main.ToolStripButton6.PerformClick()
                   Assert.True(split.Panel2Collapsed)
                   Assert.False(split.Panel1Collapsed)
                   Ui.Main.ToolStripButton5.PerformClick()
                   Assert.False(split.Panel1Collapsed Or split.Panel2Collapsed)
               End Sub)
    End Sub
End Class
