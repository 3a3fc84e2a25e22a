''' <summary>
''' Checks what the main window does on start and close. A first run installs Dictionary.mdb into
''' the RIK folder under Documents and stores its path, rebuilds the help page and the missing
''' toolbar image in the program's News folder, and fills the dictionary grids and the font list.
''' StartOver prepares a later start where an installed dictionary with a chosen write time and an
''' older backup exist but no path is saved; the tests then check replacement by the shipped copy,
''' the report for an unreadable file, and that closing and reopening yields a new form that reads
''' the dictionary again.
''' </summary>
<Collection("Ui")>
Public Class StartTests
    Private ReadOnly programFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly helpPage As String = Path.Combine(programFolder, "News", "EncOrg.html")

    <Fact>
    Public Sub Start_InstallsDictionaryFillsHelpPageAndListsFonts()
        File.WriteAllText(helpPage, "<html><head><title>Справка</title><p>Вскоре появится</p></body></html>")
        File.Delete(Path.Combine(programFolder, "News", "tsOpen.png"))
        Ui.Run(Sub()
                   ' fresh deletes the RIK folder and clears dbPath, so this start has to install
                   ' the dictionary itself.
                   Ui.Show(fresh:=True)
                   Dim main = Ui.Main
                   Assert.Contains("Приложение запущено", main.rtfReport.Text)
                   Assert.Contains("База данных обновлена.", Ui.Messages)
                   Assert.True(File.Exists(Path.Combine(Ui.RikFolder, "Dictionary.mdb")))
                   Assert.Equal(main.pathDB, VOR.My.MySettings.Default.dbPath)
                   Assert.Equal({"Ищем", "Заменяем", "Множитель", "Дополнительное значение"}, main.grdKoef.Columns.Cast(Of DataGridViewColumn).Take(4).Select(Function(c) c.HeaderText))
                   Assert.Equal({"Ищем", "Заменяем", "Строка целиком"}, main.grdZnak.Columns.Cast(Of DataGridViewColumn).Take(3).Select(Function(c) c.HeaderText))
                   ' ExportTests relies on this row, which turns 0,5 of "100 м3" into 50 м3.
                   Assert.Contains(Ui.Values(main.grdKoef), Function(r) r(0) = "100 м3" AndAlso r(1) = "м3" AndAlso r(2) = "100")
                   Assert.NotEmpty(main.cmbFont.Items)
                   Assert.Equal(11D, main.numFontSizeExcel.Value)
               End Sub)
        Dim html As String = File.ReadAllText(helpPage)
        Assert.DoesNotContain("Вскоре появится", html)
        Assert.Contains("<tr><th>Изображение</th><th>Название</th><th>Примечание</th></tr>", html)
        Assert.Contains("<td>Выбрать документ</td>", html)
        Assert.Contains("<td>Журнал</td>", html)
        Assert.True(File.Exists(Path.Combine(programFolder, "News", "tsOpen.png")))
    End Sub

    ''' <summary>
    ''' Запуск после установки, когда в "Документах" лежит другой файл словаря с данной датой и копия от
    ''' прошлого обновления, а путь к словарю не сохранён. Возвращает путь к этому файлу.
    ''' </summary>
    Private Function StartOver(content As String, written As Date) As String
        ' The window is closed before the installed file is overwritten, so the following Show is
        ' a new start that reads the replaced file.
        Ui.Show(fresh:=True)
        Ui.Main.Close()
        Dim installed As String = Path.Combine(Ui.RikFolder, "Dictionary.mdb")
        File.WriteAllText(installed, content)
        File.SetLastWriteTime(installed, written)
        File.WriteAllText(installed & ".bak", "прошлая копия")
        VOR.My.MySettings.Default.dbPath = ""
        Ui.Show()
        Return installed
    End Function

    <Fact>
    Public Sub Start_NewerShippedDictionaryReplacesOlderCopyAndKeepsBackup()
        Ui.Run(Sub()
                   ' A 2020 write time counts as older than the shipped dictionary, so the start
                   ' moves the old content into .bak, replacing "прошлая копия", and copies the
                   ' shipped file in.
                   Dim installed As String = StartOver("старая база", New Date(2020, 1, 1))
                   Assert.Equal({"Сохранена копия Вашей базы.", "База данных обновлена."}, Ui.Messages)
                   Assert.Equal("старая база", File.ReadAllText(installed & ".bak"))
                   Assert.Equal(File.ReadAllBytes(Path.Combine(programFolder, "Dictionary.mdb")), File.ReadAllBytes(installed))
                   Assert.NotEmpty(Ui.Values(Ui.Main.grdKoef))
               End Sub)
    End Sub

    <Fact>
    Public Sub Start_UnreadableDictionaryIsReportedAndTheWindowOpens()
        Ui.Run(Sub()
                   ' A write time one day ahead keeps this file in place; as it is not a database,
                   ' opening table koef fails with exactly one message, the report names the
                   ' outdated dictionary, and the window still opens.
                   Dim installed As String = StartOver("это не база данных", Now.AddDays(1))
                   Assert.StartsWith("Не удалось открыть таблицу koef", Ui.Messages.Single())
                   Assert.Contains("Используется устаревший словарь", Ui.Main.rtfReport.Text)
                   Assert.True(Ui.Main.Visible)
                   ' A fresh start deletes the broken file so later tests get a working dictionary
                   ' again.
                   Ui.Show(fresh:=True)
               End Sub)
    End Sub

    <Fact>
    Public Sub Close_ClosesDictionaryAndNextStartReadsIt()
        Ui.Run(Sub()
                   Ui.Show()
                   Dim first = Ui.Main
                   first.Close()
                   ' Closing disposes the default instance, so the next Main is a new form that
                   ' has to read the dictionary once more.
                   Assert.True(first.IsDisposed)
                   Ui.Show()
                   Assert.NotSame(first, Ui.Main)
                   Assert.NotEmpty(Ui.Values(Ui.Main.grdKoef))
               End Sub)
    End Sub
End Class
