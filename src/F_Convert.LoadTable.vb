Imports System.Data.OleDb
Imports System.IO
Imports System.Globalization

Partial Public Class F_Convert
    Inherits System.Windows.Forms.Form

    Private Sub OpenRTF(File As String)
        Dim objRtf As New RichTextBox
        objRtf.LoadFile(File, RichTextBoxStreamType.RichText)

        Dim tbl As New DataTable
        Dim maxColumns As Integer = 0

        ' Определяем максимальное количество столбцов
        For Each line As String In objRtf.Lines
            ' The line with the most tab-separated cells sets the column count. Shorter lines
            ' leave their trailing cells as DBNull.
            Dim cells() As String = line.Split(vbTab)
            If cells.Length > maxColumns Then
                maxColumns = cells.Length
            End If
        Next

        ' Создаем необходимое количество столбцов в DataTable
        For i As Integer = 0 To maxColumns - 1
            tbl.Columns.Add("Column" & (i + 1).ToString())
        Next

        ' Заполняем строки в DataTable
        For Each line As String In objRtf.Lines
            Dim cells() As String = line.Split(vbTab)
            Dim row As DataRow = tbl.NewRow()

            For j As Integer = 0 To Math.Min(cells.Length - 1, maxColumns - 1)
                ' Cells containing only whitespace stay DBNull, which the blank-row check and the
                ' marking rules rely on.
                If Len(cells(j).Trim) > 0 Then
                    row(j) = cells(j).Trim()
                End If
            Next

            tbl.Rows.Add(row)
        Next

        ' Удаление строк, где в первых двух ячейках находятся пустые строки и в третьей ячейке находится DBNull.Value
        Dim deleteString As String = ""
        ' The loop runs backwards so that RemoveAt does not shift rows that have not been checked
        ' yet. Prepending also lists the removed rows in ascending order, for example "3, 7, ".
        For i As Integer = tbl.Rows.Count - 1 To 0 Step -1
            Dim row1 As DataRow = tbl.Rows(i)
            If Convert.ToString(row1(0)) = "" AndAlso
               Convert.ToString(row1(1)) = "" AndAlso
               IsDBNull(row1(2)) Then
                tbl.Rows.RemoveAt(i)
                deleteString = CStr(i + 1) & ", " & deleteString
            End If
        Next
        ' Messages are prepended, so the newest one is always at the top of the report.
        If deleteString <> "" Then rtfReport.Text = String.Format("Были удалены строки {0} так как не содержат данных", deleteString) & vbCrLf & rtfReport.Text

        grdOpen.DataSource = tbl
    End Sub

    Private Function OpenExcel(File As String) As Boolean
        Dim dbCnt As OleDbConnection
        Dim dbDa As New OleDbDataAdapter

        Try
            ' The ACE provider is tried first, with Jet as the fallback for older .xls files.
            ' HDR=NO keeps the first row as data, and IMEX=1 reads mixed-type columns as text.
            dbCnt = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source='" & File & _
                                        "';Extended Properties=" & (Chr(34) & "Excel 12.0;HDR=NO;IMEX=1" & Chr(34)))
            dbCnt.Open()
        Catch ex As Exception
            dbCnt = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File & _
                                        ";Extended Properties='Excel 8.0;HDR=NO;IMEX=1'")
            dbCnt.Open()
        End Try

        'Получим перечень таблиц
        Dim TabList As String() = (From d As DataRow In dbCnt.GetSchema("Tables", {Nothing, Nothing, Nothing, "TABLE"}) _
            Select TableName = d.Item("TABLE_NAME").ToString).Distinct().ToArray

        ' Sheet names that contain a space come back quoted with a trailing "$". Form 2 is used
        ' whenever both sheets exist.
        If TabList.Contains("'Форма 2$'") Or TabList.Contains("'Форма 4$'") Then
            If TabList.Contains("'Форма 2$'") Then
                dbDa.SelectCommand = New OleDbCommand("Select * from ['Форма 2$']", dbCnt)
            Else
                dbDa.SelectCommand = New OleDbCommand("Select * from ['Форма 4$']", dbCnt)
            End If

            Dim tbl As New DataTable
            dbDa.Fill(tbl)
            grdOpen.DataSource = tbl
            dbCnt.Close()
            Return True
        Else
            dbCnt.Close()
            rtfReport.Text = "Листы 'Форма 2' и 'Форма 4' не найдены. Обработка прервана" & vbCrLf & _
                    rtfReport.Text
            Return False
        End If
    End Function

    Private Sub OpenXML(File As String)
        'Проверяем наличие входного файла
        If Not System.IO.File.Exists(File) Then
            MsgBox("Файл не найден!", vbExclamation)
            Exit Sub
        End If

        ' Чтение XML через DataSet
        Dim ds As New DataSet
        Try
            ' Чтение XML (автоматически определит структуру)
            ds.ReadXml(File)

            ' Проверка наличия таблиц
            If ds.Tables.Count = 0 Then
                MsgBox("В файле нет таблиц!", vbExclamation)
                Exit Sub
            Else
                Dim tbl As DataTable = ds.Tables(0)

                ' Автоматическое сопоставление колонок
                For Each col As DataGridViewColumn In grdSvodka.Columns
                    If tbl.Columns.Contains(col.Name) Then
                        col.DataPropertyName = col.Name
                    End If
                Next

                ' Заполнение сводки по сопоставленным колонкам. Строки добавляются, а не привязываются:
                ' к ним добавляются строки следующих файлов и их переставляют.
                For Each rowSvodka As DataRow In tbl.Rows
                    Dim n As Integer = grdSvodka.Rows.Add()
                    For Each col As DataGridViewColumn In grdSvodka.Columns
                        If col.DataPropertyName <> "" Then grdSvodka(col.Index, n).Value = rowSvodka(col.DataPropertyName)
                    Next
                Next

                ' Заполнение локальных смет 
                For i As Integer = 1 To ds.Tables.Count - 1
                    tbl = ds.Tables(i)

                    ' Создание вкладки
                    Dim newTab As New TabPage(grdSvodka.Item(colSPuth.Index, i - 1).Value)

                    ' Создание локальной сметы
                    Dim ucResult As New UC_Result
                    ucResult.FillDataGrid(tbl, True)
                    ucResult.Dock = DockStyle.Fill

                    ' Добавление на форму новой вкладки с результатами
                    newTab.Controls.Add(ucResult)
                    tabResult.TabPages.Add(newTab)
                    ' The tab tag holds the full path, built from mainPuth and the file name
                    ' stored in the summary.
                    newTab.Tag = mainPuth & "\" & grdSvodka.Item(colSPuth.Index, i - 1).Value

                    'Заполним форму локальной сметы
                    ucResult.InputTitul = grdSvodka.Item(colSved.Index, i - 1).Value
                    ucResult.InputLot = grdSvodka.Item(colSnaim.Index, i - 1).Value
                    ucResult.InputNaimen = grdSvodka.Item(colSodjekt.Index, i - 1).Value
                    ucResult.InputObject = grdSvodka.Item(colSlocal.Index, i - 1).Value
                    ucResult.InputShifr = grdSvodka.Item(colSshifr.Index, i - 1).Value
                    ucResult.InputPrim = grdSvodka.Item(colSprim.Index, i - 1).Value

                    'Переходим на последнюю вкладку
                    tabResult.SelectedIndex = tabResult.TabCount - 1
                Next

            End If

        Catch ex As Exception
            MsgBox("Ошибка загрузки XML: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Function Load_Table(file As String) As String
        Dim listExten As String() = {".rtf", ".xls", ".xlsx", ".xml"}
        Select Case listExten.Contains(IO.Path.GetExtension(file).ToLower)
            Case True
                Select Case IO.Path.GetExtension(file).ToLower
                    Case ".rtf"
                        OpenRTF(file)
                    Case ".xls", ".xlsx"
                        If Not OpenExcel(file) Then Return String.Format("Файл {0} не загружен", file)
                    Case ".xml"
                        OpenXML(file)
                        ' XML returns at once. OpenXML builds its own tabs and summary rows, so no
                        ' marking or transfer happens here.
                        Return String.Format("Файл {0} успешно загружен", file)
                End Select

                'Ставим галочки напротив строк, в которых есть номер строки и значение Qty > 0
                'Трансляция во втором столбце определяет тип строки
                'там же начало типа работы - '+' - шапка работы, плюс цифра - работа.
                'Также строки, в которых после работы еще есть строка "на..." - надо приводить в начало строки
                For Each rowGrd As DataGridViewRow In grdOpen.Rows
                    If Not IsDBNull(rowGrd.Cells(1).Value) Then
                        ' Dots are removed before the numeric test, so numbers like "1.2.3" count
                        ' as work numbers.
                        If IsNumeric(Replace(CStr(rowGrd.Cells(1).Value), ".", "")) Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = True
                        End If
                    End If
                    'Если работа состоит из головной работы и детальной работы (час среда и организация)
                    'И поле Qty у детальной = DNNull.Value, то Галочку ставить не нужно.
                    If Not IsDBNull(rowGrd.Cells(2).Value) AndAlso IsDBNull(rowGrd.Cells(3).Value) Then
                        If IsDBNull(rowGrd.Cells(7).Value) And IsDBNull(rowGrd.Cells(9).Value) Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = True
                        End If
                    End If
                    'Также ставим галочку напротив строки  у которой 1 столбец - число. 2 - число и 3 столбец - текст.
                    'Это работы,в которых нет расшифровки цифры(причем дробная часть определяет деление, что удобно).
                    Try
                        If IsNumeric(rowGrd.Cells(1).Value) And IsNumeric(rowGrd.Cells(2).Value) And IsNumeric(rowGrd.Cells(3).Value) Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = False
                        End If
                    Catch ex As Exception
                        rtfReport.Text = FormatDateTime(Now(), DateFormat.LongTime) & " Не удалось снять ранее установленную галочку" & vbCrLf & rtfReport.Text
                    End Try

                    'Так же ставим галочку напротив шапки расчета стоимости оборудования
                    If Not IsDBNull(rowGrd.Cells(2).Value) Then
                        If rowGrd.Cells(2).Value = "СТОИМОСТЬ ОБОРУДОВАНИЯ -" Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = True
                            Dim headerText As String = CStr(rowGrd.Cells(2).Value)
                            ' The capitalised header is written to the fourth cell. Because that
                            ' cell is no longer DBNull, the transfer takes the name from there and
                            ' splits off the unit at the comma. For example, "СТОИМОСТЬ
                            ' ОБОРУДОВАНИЯ -" becomes "Стоимость оборудования -".
                            rowGrd.Cells(3).Value = Char.ToUpper(headerText(0)) & headerText.Substring(1).ToLower
                        End If
                    End If

                    'Также ставим галочку напротив шапки 'Расчета Транспортных расходов'(первое слово меняем на первую букву в заглавние в начале ИТОГО ЕЁ В ЛОКАЛЫ не ставим)
                    If Not IsDBNull(rowGrd.Cells(2).Value) Then
                        If rowGrd.Cells(2).Value.ToString.Contains("ТРАНСПОРТНЫЕ РАСХОДЫ") Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = True
                            Dim headerText As String = CStr(rowGrd.Cells(2).Value)
                            ' Dots and surrounding spaces are removed before capitalising, so the
                            ' first letter is taken from the text itself.
                            headerText = Replace(headerText, ".", "")
                            headerText = Trim(headerText)
                            rowGrd.Cells(3).Value = Char.ToUpper(headerText(0)) & headerText.Substring(1).ToLower
                        End If
                    End If

                    'Также ставим галочку напротив шапки 'Расчета Заготовительно складских расходов'(первое слово меняем на первую букву в заглавние в начале ИТОГО ЕЁ В ЛОКАЛЫ не ставим)
                    If Not IsDBNull(rowGrd.Cells(2).Value) Then
                        If rowGrd.Cells(2).Value.ToString.Contains("ЗАГОТОВИТЕЛЬНО-СКЛАДСКИЕ") Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = True
                            Dim headerText As String = CStr(rowGrd.Cells(2).Value)
                            headerText = Replace(headerText, ".", "")
                            headerText = Trim(headerText)
                            rowGrd.Cells(3).Value = Char.ToUpper(headerText(0)) & headerText.Substring(1).ToLower
                        End If
                    End If

                    'Удаляем галочку у итогов проценты глобальных начислений
                    If Not IsDBNull(rowGrd.Cells(2).Value) Then
                        If rowGrd.Cells(2).Value.ToString.Contains("Глобальные начисления") Then
                            grdOpen.Item(colCheck.Index, rowGrd.Index).Value = False
                        End If
                    End If

                    'Если в первых двух столбцах в строках NULL и в 3 колонке текст, то удаляем галочки в этих строках.
                    'Это строки которые не надо переносить, но там итоги работ
                    If IsDBNull(rowGrd.Cells(1).Value) AndAlso IsDBNull(rowGrd.Cells(3).Value) AndAlso Convert.ToString(rowGrd.Cells(2).Value) <> "" AndAlso Not IsDBNull(rowGrd.Cells(6).Value) Then
                        grdOpen.Item(colCheck.Index, rowGrd.Index).Value = False
                    End If

                    ' DoEvents keeps the form responsive during long files. It also lets user
                    ' input be processed while the loop is running.
                    My.Application.DoEvents()
                Next

            Case Else
                Return String.Format("Не известный формат файла {0}", file)
        End Select
        rtfReport.Text = FormatDateTime(Now(), DateFormat.LongTime) & " Файл успешно загружен и начат перенос данных" & vbCrLf & rtfReport.Text

        'Создаем новую вкладку с результатами
        Dim newTab As New TabPage(IO.Path.GetFileName(file))
        Dim ucResult As New UC_Result
        ' The estimate code is read from the third row, second column. Only the number after the
        ' last dash is kept, and Val stops at the first non-digit. For example, "02-01-05" gives
        ' "5". An empty cell gives "0".
        Dim Shifr As String = If(IsDBNull(grdOpen.Rows(2).Cells(1).Value), "", grdOpen.Rows(2).Cells(1).Value)
        Dim ShifrTitul As String = Shifr
        Dim Mass As String() = Shifr.Split("-")
        Shifr = Val(Mass(Mass.Length - 1))

        'Заполняем её первый уровень данных
        ucResult.InputTitul = txtTitul.Text & Shifr
        ' The first two rows supply the lot and the name only when their second cell is filled.
        ' They are then unchecked so they are not transferred as work rows.
        If Not IsDBNull(grdOpen.Rows(0).Cells(1).Value) Then
            ucResult.InputLot = txtLot.Text & grdOpen.Rows(0).Cells(2).Value
            grdOpen.Rows(0).Cells(0).Value = False
        End If
        If Not IsDBNull(grdOpen.Rows(1).Cells(1).Value) Then
            ucResult.InputNaimen = txtNaimen.Text & grdOpen.Rows(1).Cells(2).Value
            grdOpen.Rows(1).Cells(0).Value = False
        End If

        'Работаем с Объектом
        For i As Integer = 0 To grdOpen.Rows.Count - 1
            If Not IsDBNull(grdOpen.Rows(i).Cells(1).Value) Then
                If grdOpen.Rows(i).Cells(1).Value.StartsWith("на ") Then
                    ucResult.InputObject = txtObject.Text & grdOpen.Rows(i).Cells(1).Value.Substring(3)
                    Exit For
                End If
            End If
        Next


        'Добавляем в примечание название режима в котором выгружаем
        ucResult.InputPrim = txtPrim.Text

        ' The column names come from the text boxes. Duplicate names make Columns.Add throw. The
        ' order matters because rows are added by position and indexes 3 to 5 are used as
        ' quantity, price and total.
        Dim sourceTabl As New DataTable
        'Создаём столбцы
        sourceTabl.Columns.Add(txtS1.Text, GetType(String))
        sourceTabl.Columns.Add(txtS2.Text, GetType(String))
        sourceTabl.Columns.Add(txtS3.Text, GetType(String))
        sourceTabl.Columns.Add(txtS4.Text, GetType(Double))
        sourceTabl.Columns.Add(txtS5.Text, GetType(Double))
        sourceTabl.Columns.Add(txtS6.Text, GetType(Double))

        'Переносим данные
        For i As Integer = 0 To grdOpen.Rows.Count - 1
            Try
                If Not IsDBNull(grdOpen.Rows(i).Cells(0).Value) AndAlso grdOpen.Rows(i).Cells(0).Value = True Then
                    Dim slitObr As String = If(IsDBNull(grdOpen.Rows(i).Cells(1).Value), "", grdOpen.Rows(i).Cells(1).Value) 'Номер работы выделяем
                    Dim sNaim As String = ""
                    Dim sEd As String = ""
                    ' Work numbers are prefixed with the estimate code and lose their dots. For
                    ' example, code "5" and cell "1.2" give "5.12".
                    If slitObr <> "" Then slitObr = Shifr & "." & Replace(slitObr, ".", "")
                    If IsDBNull(grdOpen.Rows(i).Cells(3).Value) Then
                        sNaim = CStr(grdOpen.Rows(i).Cells(2).Value)
                    Else
                        sNaim = CStr(grdOpen.Rows(i).Cells(3).Value) 'Разделяем на Наименование работ
                        ' The unit is the text after the last comma and the name the text before
                        ' it. For example, "Кладка стен, м3" or "Кладка стен,м3" gives unit "м3"
                        ' and name "Кладка стен". A row with no comma keeps its whole text and an
                        ' empty unit.
                        Dim mass2 As String() = sNaim.Split(",")
                        If mass2.Length > 1 Then
                            sEd = Trim(mass2(mass2.Length - 1))
                            sNaim = Trim(sNaim.Substring(0, sNaim.LastIndexOf(",")))
                        End If
                    End If
                    'Формируем таблицу
                    If sEd = "" Then
                        sourceTabl.Rows.Add(New Object() {slitObr, sNaim, sEd})
                    Else
                        'Если единица измерения заполнена, то добавляем остальные поля
                        Dim d1 As Double = If(IsDBNull(grdOpen.Rows(i).Cells(4).Value), 0, CDbl(grdOpen.Rows(i).Cells(4).Value.ToString.Replace(" ", "").Replace(".", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator).Replace(",", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)))
                        Dim d2 As Double = If(IsDBNull(grdOpen.Rows(i).Cells(7).Value), 0, CDbl(grdOpen.Rows(i).Cells(7).Value.ToString.Replace(" ", "").Replace(".", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator).Replace(",", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)))
                        ' The unit price is derived as total divided by quantity, rounded to 2
                        ' places. For example, a total of 1000 over a quantity of 8 gives 125. A
                        ' zero quantity produces Infinity or NaN for the price, not an exception.
                        sourceTabl.Rows.Add(New Object() {slitObr, sNaim, sEd, d1, Math.Round(d2 / d1, 2), d2})
                    End If
                Else 'Это строка Всего с НР и СП
                    If Not IsDBNull(grdOpen.Rows(i).Cells(3).Value) Then
                        If grdOpen.Rows(i).Cells(3).Value = "Всего с НР и СП" Then
                            Dim d2 As Double = If(IsDBNull(grdOpen.Rows(i).Cells(7).Value), 0, CDbl(grdOpen.Rows(i).Cells(7).Value.ToString.Replace(" ", "").Replace(".", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator).Replace(",", CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)))
                            sourceTabl.Rows(sourceTabl.Rows.Count - 1).Item(5) = d2
                            sourceTabl.Rows(sourceTabl.Rows.Count - 1).Item(4) = Math.Round(sourceTabl.Rows(sourceTabl.Rows.Count - 1).Item(5) / sourceTabl.Rows(sourceTabl.Rows.Count - 1).Item(3), 2)
                        End If
                    End If
                End If
            Catch ex As Exception
                rtfReport.Text = FormatDateTime(Now(), DateFormat.LongTime) & String.Format(" Ошибка переноса строки {0} в файле {1} {2}", i + 1, file, ex.Message) & vbCrLf & rtfReport.Text
            End Try
        Next

        ucResult.FillDataGrid(sourceTabl, False)
        ucResult.Dock = DockStyle.Fill

        'Добавляем на форму новую вкладку с результатами
        newTab.Controls.Add(ucResult)
        tabResult.TabPages.Add(newTab)
        newTab.Tag = file
        'Переходим на последнюю вкладку
        tabResult.SelectedIndex = tabResult.TabCount - 1

        'Собираем общую таблицу с перечнями локальных смет
        Dim DTSumm As Double = sourceTabl.AsEnumerable().Sum(Function(d As DataRow) If(d.IsNull(sourceTabl.Columns(txtS6.Text)), 0, d.Field(Of Double)(sourceTabl.Columns(txtS6.Text))))

        ' The total is shown in thousands with 3 decimals. For example, 1234567 is shown as
        ' 1234.567.
        ucResult.InputSumm = "Сумма по смете: " & FormatNumber(DTSumm / 1000, 3)
        ' The values are positional and must follow the column order of grdSvodka. The file name
        ' comes last because OpenXML reads it through colSPuth.
        grdSvodka.Rows.Add(
            {Shifr,
             ucResult.InputObject,
             DTSumm,
             Replace(ShifrTitul, "ЛОКАЛЬНАЯ СМЕТА № ", ""),
             "",
             ucResult.InputTitul,
             ucResult.InputLot,
             ucResult.InputNaimen,
             ucResult.InputObject,
             ucResult.InputShifr,
             ucResult.InputPrim,
             Path.GetFileName(file)
             }
            )
        Return String.Format("Файл {0} успешно загружен", file)
    End Function

    ''' <summary>
    ''' DoubleBuffered is protected, so it can only be set through reflection from outside the
    ''' control.
    ''' </summary>
    Public Shared Sub SetDoubleBuffered(control As Control)
        GetType(Control).InvokeMember("DoubleBuffered", _
                    Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or _
                   Reflection.BindingFlags.SetProperty, Nothing, control, New Object() {True})
    End Sub
End Class
