Imports ClosedXML.Excel

''' <summary>
''' Belongs to the shared "Ui" collection, so the test runs one at a time on the single window
''' thread that hosts the main form and answers its dialogs.
''' </summary>
<Collection("Ui")>
Public Class ExportTests
    <Fact>
    Public Sub ExportToExcel_WritesStatementsAndSummaryFirst()
        Dim dir As String = Inputs.Folder()
        Dim a As String = Inputs.Rtf(Path.Combine(dir, "a.rtf"), Inputs.Standard())
        Dim b As String = Inputs.Rtf(Path.Combine(dir, "b.rtf"), Inputs.Standard())
        Dim c As String = Inputs.Rtf(Path.Combine(dir, "c.rtf"), Inputs.Estimate("ЛОКАЛЬНАЯ СМЕТА № Корпус: A/B? подземная часть 02-01-07", "Кровля",
            Inputs.Work("1", "Устройство кровли, м2", "40", "8000"),
            Inputs.Work("2", "Возврат материалов, м2", "5", "-500")))
        Dim target As String = Path.Combine(dir, "vor.xlsx")
        Ui.Run(Sub()
                   Ui.Show()
                   Ui.Open(a, b, c)
                   ' The Ui timer types this path into the save dialog that tsExcel opens.
                   Ui.FileAnswer = target
                   Ui.Main.tsExcel.PerformClick()
                   Assert.True(Not Ui.Main.rtfReport.Text.Contains("ошибка"), Ui.Main.rtfReport.Text)
                   Assert.Contains("Обработка завершена", Ui.Main.rtfReport.Text)
                   ' В /proc файл не создать: ошибка сохранения попадает в журнал.
                   Ui.FileAnswer = "/proc/vor.xlsx"
                   Ui.Main.tsExcel.PerformClick()
                   Assert.Contains("Ошибка при сохранении книги", Ui.Main.rtfReport.Text)
               End Sub)
        ' The book is read after the second, failed export, so the file from the first export must
        ' still be intact.
        Using book As New XLWorkbook(target)
            Assert.Equal({"Сводная", "02-01-05", "02-01-05_1", "Корпус AB подземная ча"}, book.Worksheets.Select(Function(s) s.Name))
            Dim summary = book.Worksheet("Сводная")
            Assert.Equal("Сводная ведомость локальных смет", summary.Cell("A2").GetString())
            Assert.Equal("5", summary.Cell("A6").GetString())
            Assert.Equal("Общестроительные работы", summary.Cell("B6").GetString())
            ' Each summary row points at the grand total of its sheet: F19 for the standard
            ' estimate (section row 14, works 15 and 16, sum 17, 14% at 18, total 19), F18 for the
            ' roof sheet, which has no section row.
            Assert.Equal("'02-01-05'!F19", summary.Cell("C6").FormulaA1)
            Assert.Equal("'02-01-05_1'!F19", summary.Cell("C7").FormulaA1)
            Assert.Equal("'Корпус AB подземная ча'!F18", summary.Cell("C8").FormulaA1)
            Assert.Equal("Итого", summary.Cell("A9").GetString())
            Assert.Equal("SUM(C6:C8)", summary.Cell("C9").FormulaA1)

            Dim sheet = book.Worksheet("02-01-05")
            Assert.Equal("Ведомость объемов работ № 5", sheet.Cell("A1").GetString())
            Assert.Equal("Наименование лота (тендера): Школа", sheet.Cell("A3").GetString())
            Assert.Equal("Объект: Здание школы", sheet.Cell("A4").GetString())
            Assert.Equal("Общестроительные работы", sheet.Cell("A6").GetString())
            Assert.Equal("№№", sheet.Cell("A10").GetString())
            Assert.Equal("Стоимость, сом", sheet.Cell("E10").GetString())
            Assert.Equal("общая", sheet.Cell("F11").GetString())
            Assert.Equal({"1", "2", "3", "4", "5", "6"}, {"A", "B", "C", "D", "E", "F"}.Select(Function(col) sheet.Cell(col & "13").GetString()))
            Assert.Equal("Раздел 1. Земляные работы", sheet.Cell("B14").GetString())
            Assert.Equal("5.1", sheet.Cell("A15").GetString())
            ' Quantity "0,5" with unit "100 м3" becomes 50 through the dictionary row that maps
            ' "100 м3" to "м3" with multiplier 100; E15 then gives 1000 / 50 = 20.
            Assert.Equal(50.0, sheet.Cell("D15").GetDouble())
            Assert.Equal(1000.0, sheet.Cell("F15").GetDouble())
            Assert.Equal("ROUND(F15/D15, 2)", sheet.Cell("E15").FormulaA1)
            ' The sum also covers the section row, and the estimate's own "Всего с НР и СП" line
            ' yields no row of its own.
            Assert.Equal("ROUND(SUM(F14:F16), 0)", sheet.Cell("F17").FormulaA1)
            Assert.Equal("ROUND(F17*0.14, 0)", sheet.Cell("F18").FormulaA1)
            Assert.Equal("F17+F18", sheet.Cell("F19").FormulaA1)
            Assert.Equal("ВСЕГО ПО ВЕДОМОСТИ с НДС и НсП + Индексы", sheet.Cell("B19").GetString())

            Dim roof = book.Worksheet("Корпус AB подземная ча")
            Assert.Equal(-500.0, roof.Cell("F15").GetDouble())
            ' Only the work with a negative total (-500) gets a red fill; the positive work on row
            ' 14 does not.
            Assert.Equal(Drawing.Color.Red.ToArgb(), roof.Cell("A15").Style.Fill.BackgroundColor.Color.ToArgb())
            Assert.NotEqual(Drawing.Color.Red.ToArgb(), roof.Cell("A14").Style.Fill.BackgroundColor.Color.ToArgb())
        End Using
    End Sub
End Class
