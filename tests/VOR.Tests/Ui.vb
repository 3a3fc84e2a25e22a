Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Все тесты - одна коллекция: после последнего поток окон закрывается.</summary>
<CollectionDefinition("Ui")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiSession)
End Class

Public Class UiSession
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                       f.Close()
                   Next
                   GC.Collect()
                   GC.WaitForPendingFinalizers()
                   Application.ExitThread()
               End Sub)
    End Sub
End Class

''' <summary>
''' Код тестов выполняется в одном потоке окон, где живёт My.Forms.F_Convert (умолчательные
''' экземпляры форм у VB свои в каждом потоке). Таймер этого потока отвечает на окна сообщений и
''' диалоги так, как ответил бы пользователь.
''' </summary>
Friend Module Ui
    Private invoker As Control
    ''' <summary>Что ввести в следующий диалог выбора файла или папки.</summary>
    Friend FileAnswer As String = ""
    ''' <summary>Тексты окон сообщений, закрытых кнопкой OK.</summary>
    Friend ReadOnly Messages As New List(Of String)

    Friend ReadOnly Property Main As VOR.F_Convert
        Get
            Return VOR.My.MyProject.Forms.F_Convert
        End Get
    End Property

    ''' <summary>Папка RIK в "Документах" (HOME тестов - временная папка).</summary>
    Friend ReadOnly Property RikFolder As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "RIK")
        End Get
    End Property

    ''' <summary>
    ''' Главное окно на экране. С fresh=True оно открывается заново, как при первом запуске: без
    ''' установленного словаря и без сохранённого пути к нему.
    ''' </summary>
    Friend Sub Show(Optional fresh As Boolean = False)
        If fresh Then
            If VOR.My.MyProject.Forms.m_F_Convert IsNot Nothing Then Main.Close()
            If Directory.Exists(RikFolder) Then Directory.Delete(RikFolder, True)
            VOR.My.MySettings.Default.dbPath = ""
        End If
        Messages.Clear()
        Main.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Открывает файлы кнопкой панели, отвечая на диалог выбора.</summary>
    Friend Sub Open(ParamArray files As String())
        FileAnswer = If(files.Length = 1, files(0), String.Join(" ", files.Select(Function(f) """" & f & """")))
        Main.tsOpen.PerformClick()
    End Sub

    ''' <summary>Таблица результата на выбранной справа вкладке.</summary>
    Friend Function Result() As VOR.UC_Result
        Return TryCast(Main.tabResult.SelectedTab.Controls(0), VOR.UC_Result)
    End Function

    ''' <summary>Значения строк грида текстом, без строки для новой записи.</summary>
    Friend Function Values(grid As DataGridView) As List(Of String())
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)).ToArray()).ToList()
    End Function

    ''' <summary>Правка ячейки так, как её делает пользователь: начало правки, текст, конец.</summary>
    Friend Sub Edit(grid As DataGridView, row As Integer, column As Integer, text As String)
        grid.CurrentCell = grid(column, row)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    ''' <summary>Нажатие клавиш: событие KeyDown главного окна (KeyPreview).</summary>
    Friend Sub Press(keys As Keys)
        Raise(Main, "OnKeyDown", New KeyEventArgs(keys))
    End Sub

    Friend Sub Raise(target As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Friend Sub Run(action As Action)
        If invoker Is Nothing Then Start()
        Dim failure As Exception = Nothing
        invoker.Invoke(New MethodInvoker(Sub()
                                             Try
                                                 action()
                                             Catch ex As Exception
                                                 failure = ex
                                             End Try
                                         End Sub))
        If failure IsNot Nothing Then Throw New TargetInvocationException(failure)
    End Sub

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim uiThread As New Thread(Sub()
                                       invoker = New Control()
                                       invoker.CreateControl()
                                       Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                                       AddHandler timer.Tick, AddressOf Answer
                                       timer.Start()
                                       ready.Set()
                                       Application.Run()
                                   End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.WaitOne()
    End Sub

    Private Function Field(target As Object, name As String) As Object
        Dim t As Type = target.GetType()
        Do Until t Is Nothing
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Select Case f.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(Field(f, "msgbox_text"))
                    CType(Field(f, "buttons"), Button())(0).PerformClick()
                Case "DialogForm"
                    Dim dialog As Object = Field(f, "owner")
                    If TypeOf dialog Is FileDialog Then
                        CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = FileAnswer
                        CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                    Else
                        GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dialog, FileAnswer)
                        f.DialogResult = DialogResult.OK
                    End If
            End Select
        Next
    End Sub
End Module

''' <summary>Входные документы, которые тесты пишут сами.</summary>
Friend Module Inputs
    ''' <summary>Новая пустая папка для входных файлов теста.</summary>
    Friend Function Folder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "vor-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Строка работы сметы: номер, шифр, наименование с единицей, количество, итог.</summary>
    Friend Function Work(number As String, name As String, quantity As String, total As String) As String
        Return String.Join(vbTab, number, "Е01", name, quantity, "", "", total, "", "")
    End Function

    ''' <summary>
    ''' Строки сметы: лот (с названием формы в десятом столбце), объект, номер сметы с кодом, "на ..." - локальная смета, пустая
    ''' строка, затем разделы и работы.
    ''' </summary>
    Friend Function Estimate(title As String, objectName As String, ParamArray works As String()) As String()
        Dim lines As New List(Of String) From {"Лот:" & vbTab & "Школа" & StrDup(8, vbTab) & "Форма 2", "Объект:" & vbTab & "Здание школы", title, "на " & objectName, ""}
        lines.AddRange(works)
        Return lines.ToArray()
    End Function

    ''' <summary>Смета из двух работ и раздела; код 5, итог 27 400.</summary>
    Friend Function Standard() As String()
        Return Estimate("ЛОКАЛЬНАЯ СМЕТА № 02-01-05", "Общестроительные работы",
                        vbTab & "Раздел 1. Земляные работы" & StrDup(8, vbTab),
                        Work("1", "Разработка грунта, 100 м3", "0,5", "1 000"),
                        Work("2", "Кладка стен, м3", "12", "24000"),
                        vbTab & vbTab & "Всего с НР и СП" & vbTab & vbTab & vbTab & vbTab & "26400")
    End Function

    ''' <summary>
    ''' Форма 5 в RTF: ячейки строки разделены \tab, каждая строка - абзац. Кириллица - через \uN?.
    ''' </summary>
    Friend Function Rtf(path As String, lines As String()) As String
        Dim body As New Text.StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0 ")
        For Each line As String In lines
            For Each ch As Char In line
                Select Case ch
                    Case vbTab : body.Append("\tab ")
                    Case "\"c, "{"c, "}"c : body.Append("\" & ch)
                    Case Is > ChrW(127) : body.Append("\u" & AscW(ch) & "?")
                    Case Else : body.Append(ch)
                End Select
            Next
            body.Append("\par" & vbCrLf)
        Next
        File.WriteAllText(path, body.Append("}").ToString())
        Return path
    End Function
End Module

''' <summary>Книги Excel формы 2 / формы 4: ячейки строки через табуляцию, числа - числами.</summary>
Friend Module Workbooks
    Private Function Cells(line As String) As Object()
        Return line.Split(vbTab).Select(Function(v) If(Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Nothing), CObj(Double.Parse(v, Globalization.CultureInfo.InvariantCulture)), v)).ToArray()
    End Function

    Friend Function Xlsx(path As String, sheet As String, lines As String()) As String
        Using book As New ClosedXML.Excel.XLWorkbook()
            Dim ws = book.Worksheets.Add(sheet)
            For r As Integer = 0 To lines.Length - 1
                Dim values = Cells(lines(r))
                For c As Integer = 0 To values.Length - 1
                    If values(c).ToString() <> "" Then ws.Cell(r + 1, c + 1).Value = ClosedXML.Excel.XLCellValue.FromObject(values(c))
                Next
            Next
            book.SaveAs(path)
        End Using
        Return path
    End Function

    Friend Function Xls(path As String, sheet As String, lines As String()) As String
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim ws = book.CreateSheet(sheet)
        For r As Integer = 0 To lines.Length - 1
            Dim row = ws.CreateRow(r)
            Dim values = Cells(lines(r))
            For c As Integer = 0 To values.Length - 1
                If TypeOf values(c) Is Double Then
                    row.CreateCell(c).SetCellValue(CDbl(values(c)))
                ElseIf values(c).ToString() <> "" Then
                    row.CreateCell(c).SetCellValue(values(c).ToString())
                End If
            Next
        Next
        Using stream = File.Create(path)
            book.Write(stream)
        End Using
        Return path
    End Function
End Module
