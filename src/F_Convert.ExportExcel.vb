' On the toolbar click, this asks for an .xlsx path, starts Excel through COM interop and builds
' one worksheet for each result tab from index 1 on. Each sheet gets a header block, a six-column
' table taken from that tab's UC_Result grid data, and subtotal, tax and total formulas. Result
' tab a is paired with grdSvodka row a-1: the sheet is named from that row and its grand-total
' reference is stored back into the row's colFormula cell. A summary sheet is then put at the
' front and pulls those stored formulas, so it must be built after the sheet loop. The workbook is
' saved and the COM references are released.
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class F_Convert
	Inherits System.Windows.Forms.Form

	Private Sub tsExcel_Click(sender As Object, e As EventArgs) Handles tsExcel.Click
		' One counter serves two loops. In the sheet loop it counts data rows and places the total
		' rows. In the summary loop it ends as the number of summary rows.
		Dim i% = 0
		Dim s As New SaveFileDialog
		s.Filter = "Таблица Excel (xlsx)|*.xlsx"
		' Cancelling the dialog ends the handler before any Excel instance is started.
		If s.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			' Creates a new Excel instance rather than attaching to one already running.
			Dim ExcelApp As New Excel.Application

			Dim ExcelWorkBook As Excel.Workbook = ExcelApp.Workbooks.Add
			' The new workbook's active sheet is used for the first tab. Later tabs get sheets
			' added after it.
			Dim ExcelWorkSheet As Excel.Worksheet = ExcelWorkBook.ActiveSheet

			' Excel is made visible at once, so the user watches the sheets fill in as they are
			' built.
			ExcelApp.Visible = True
			' This is overwritten for each sheet that gets past its lot line. The summary header
			' therefore shows the lot of the last such sheet.
			Dim Lot$ = ""
			' Tab 0 is never exported. Tab a is matched to grdSvodka row a-1 both for the sheet
			' name and for the stored total formula.
			For a = 1 To tabResult.TabCount - 1
				' Each sheet has its own Try. A failure is logged, the partly built sheet stays in
				' the workbook, and the loop goes on with the next tab.
				Try
					If a > 1 Then
						' Adding with only the After argument, set to the current last sheet,
						' keeps the sheets in tab order.
						ExcelWorkSheet = ExcelWorkBook.Sheets.Add(,
													  ExcelWorkBook.Sheets(ExcelWorkBook.Sheets.Count))
					End If
					' If the tab's first control is not a UC_Result, TryCast yields Nothing. The
					' first uc access then throws, and the Catch below logs the error.
					Dim uc As UC_Result = TryCast(tabResult.TabPages(a).Controls(0), UC_Result)
					' The name is cut to 25 characters, leaving room for a "_N" suffix within
					' Excel's 31-character sheet-name limit. Then : \ / ? * [ ] are stripped.
					Dim Nazv$ = Mid(grdSvodka.Rows(a - 1).Cells(3).Value.ToString, 1, 25)
					Nazv = Replace(Nazv, ":", "")
					Nazv = Replace(Nazv, "\", "")
					Nazv = Replace(Nazv, "/", "")
					Nazv = Replace(Nazv, "?", "")
					Nazv = Replace(Nazv, "*", "")
					Nazv = Replace(Nazv, "[", "")
					Nazv = Replace(Nazv, "]", "")
					' The cleaned base name is kept so that each retry builds its suffix from it.
					Dim NazvO = Nazv
					Dim I_ = 1
					Dim FlagExist = True
					' Every sheet is checked, including the one being renamed, with case ignored as in
					' Excel. On a clash the suffix is rebuilt from the base name, so a third "Смета"
					' becomes "Смета_2", not "Смета_1_2".
					Do While FlagExist
						' Each pass scans from the first sheet again, so a candidate name is
						' accepted only after a full pass finds no match.
						FlagExist = False
						For Each Sheet As Excel.Worksheet In ExcelWorkBook.Sheets
							If StrComp(Sheet.Name, Nazv, CompareMethod.Text) = 0 Then
								FlagExist = True
								Nazv = NazvO & "_" & I_
								I_ += 1
								Exit For
							End If
						Next
					Loop

					ExcelWorkSheet.Name = Nazv
					' A vertical page break before column G keeps the printed table to columns A–F
					' across.
					Dim rng As Excel.Range = ExcelWorkSheet.Columns(7)
					ExcelWorkSheet.VPageBreaks.Add(rng)
					' Margins are in points, where 28.35 pt is 1 cm. That gives about 2 cm on the
					' left and 0.6 cm on the other sides.
					ExcelWorkSheet.PageSetup.LeftMargin = 56.6
					ExcelWorkSheet.PageSetup.TopMargin = 17
					ExcelWorkSheet.PageSetup.RightMargin = 17
					ExcelWorkSheet.PageSetup.BottomMargin = 17
					' ColumnWidth is measured in character widths. The MmToPx result for each numS
					' value is divided by 7, so a result of 140 gives a width of 20.
					ExcelWorkSheet.Range("A:A").ColumnWidth = MmToPx(numS1.Value) / 7
					ExcelWorkSheet.Range("B:B").ColumnWidth = MmToPx(numS2.Value) / 7
					ExcelWorkSheet.Range("C:C").ColumnWidth = MmToPx(numS3.Value) / 7
					ExcelWorkSheet.Range("D:D").ColumnWidth = MmToPx(numS4.Value) / 7
					ExcelWorkSheet.Range("E:E").ColumnWidth = MmToPx(numS5.Value) / 7
					ExcelWorkSheet.Range("F:F").ColumnWidth = MmToPx(numS6.Value) / 7
					' Column A is formatted as text before any values go in. This keeps item
					' numbers such as "1.10" or "01" as typed instead of converting them to
					' numbers or dates.
					ExcelWorkSheet.Range("A:A").NumberFormat = "@"
					' Each title value is written into the left cell first and the range is merged
					' afterwards, because a merge keeps only the top-left value.
					ExcelWorkSheet.Range("A1").Value = uc.InputTitul
					ExcelWorkSheet.Range("A1:F1").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("A1").Font.Bold = True
					ExcelWorkSheet.Range("A1:F1").Merge()

					ExcelWorkSheet.Range("A3").Value = uc.InputLot
					ExcelWorkSheet.Range("A3:F3").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("A3").Font.Bold = True
					ExcelWorkSheet.Range("A3:F3").Merge()
					ExcelWorkSheet.Range("A3").WrapText = True
					' Merged cells do not auto-fit their height, so the row is fixed at 30 pt to
					' show wrapped lot text.
					ExcelWorkSheet.Range("A3").RowHeight = 30
					Lot = uc.InputLot
					ExcelWorkSheet.Range("A4").Value = uc.InputNaimen
					ExcelWorkSheet.Range("A4").Font.Bold = True

					ExcelWorkSheet.Range("A6").Value = uc.InputObject
					ExcelWorkSheet.Range("A6").Font.Bold = True
					ExcelWorkSheet.Range("A6:F6").Merge()
					ExcelWorkSheet.Range("A6").WrapText = True

					ExcelWorkSheet.Range("A7").Value = uc.InputShifr
					ExcelWorkSheet.Range("A7").Font.Bold = True

					ExcelWorkSheet.Range("A8").Value = uc.InputPrim
					ExcelWorkSheet.Range("A8").Font.Italic = True
					' The note spans two merged rows, 8 and 9, so longer remarks have room to
					' wrap.
					ExcelWorkSheet.Range("A8:F9").Merge()
					ExcelWorkSheet.Range("A8").WrapText = True

					' The first six columns of this table are used. A table with fewer than six
					' columns throws when it is indexed and lands in the Catch.
					Dim dT As DataTable = uc.GetDataGridData
					tsProgress.Value = 0
					tsProgress.Visible = True
					' The progress bar's maximum equals the data row count. It advances once per
					' row at the end of the row loop.
					tsProgress.Maximum = dT.Rows.Count
					tsReport.Text = "Выгрузка " & tabResult.TabPages(a).Text
					' Log entries are put at the top of the report, so the newest message is shown
					' first.
					rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & String.Format(" {0} начало выгрузки", tabResult.TabPages(a).Text) & vbNewLine & rtfReport.Text
					' The column header spans rows 10–12. Columns A–D are each merged over all
					' three rows. E10:F10 carries a shared caption, with grid columns 4 and 5
					' named below it in E11:E12 and F11:F12. Row 13 numbers the columns 1–6, and
					' data starts at row 14.
					ExcelWorkSheet.Range("A10").Value = dT.Columns(0).ColumnName
					ExcelWorkSheet.Range("A10").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("A10").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("A10:A12").Merge()
					ExcelWorkSheet.Range("A10").WrapText = True
					ExcelWorkSheet.Range("A10:A12").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("A13").Value = "1"
					ExcelWorkSheet.Range("A13").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("A13").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("B10").Value = dT.Columns(1).ColumnName
					ExcelWorkSheet.Range("B10").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("B10").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("B10:B12").Merge()
					ExcelWorkSheet.Range("B10").WrapText = True
					ExcelWorkSheet.Range("B10:B12").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("B13").Value = "2"
					ExcelWorkSheet.Range("B13").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("B13").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("C10").Value = dT.Columns(2).ColumnName
					ExcelWorkSheet.Range("C10").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("C10").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("C10:C12").Merge()
					ExcelWorkSheet.Range("C10").WrapText = True
					ExcelWorkSheet.Range("C10:C12").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("C13").Value = "3"
					ExcelWorkSheet.Range("C13").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("C13").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("D10").Value = dT.Columns(3).ColumnName
					ExcelWorkSheet.Range("D10").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("D10").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("D10:D12").Merge()
					ExcelWorkSheet.Range("D10").WrapText = True
					ExcelWorkSheet.Range("D10:D12").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("D13").Value = "4"
					ExcelWorkSheet.Range("D13").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("D13").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("E10").Value = "Стоимость, сом"
					ExcelWorkSheet.Range("E10").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("E10").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("E10:F10").Merge()
					ExcelWorkSheet.Range("E10").WrapText = True
					ExcelWorkSheet.Range("E10:F10").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("E13").Value = "5"
					ExcelWorkSheet.Range("E13").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("E13").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("E11").Value = dT.Columns(4).ColumnName
					ExcelWorkSheet.Range("E11").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("E11").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("E11:E12").Merge()
					ExcelWorkSheet.Range("E11").WrapText = True
					ExcelWorkSheet.Range("E11:E12").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("F11").Value = dT.Columns(5).ColumnName
					ExcelWorkSheet.Range("F11").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("F11").Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
					ExcelWorkSheet.Range("F11:F12").Merge()
					ExcelWorkSheet.Range("F11").WrapText = True
					ExcelWorkSheet.Range("F11:F12").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("F13").Value = "6"
					ExcelWorkSheet.Range("F13").BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("F13").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

					' Draws an outline around the whole header block, on top of the thin per-cell
					' borders.
					ExcelWorkSheet.Range("A10:F12").BorderAround2(Excel.XlLineStyle.xlContinuous, 3)

					' Data row i goes to sheet row i+14, so row 0 lands in row 14.
					i = 0
					Do Until i = dT.Rows.Count
						' ToString turns DBNull into an empty string, so missing item numbers
						' leave the cell blank.
						ExcelWorkSheet.Range("A" & (i + 14)).Value = dT.Rows(i)(0).ToString
						ExcelWorkSheet.Range("A" & (i + 14)).BorderAround(, Excel.XlBorderWeight.xlThin)
						ExcelWorkSheet.Range("A" & (i + 14)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
						ExcelWorkSheet.Range("B" & (i + 14)).Value = dT.Rows(i)(1).ToString
						ExcelWorkSheet.Range("B" & (i + 14)).BorderAround(, Excel.XlBorderWeight.xlThin)
						ExcelWorkSheet.Range("B" & (i + 14)).WrapText = True
						' A row with an empty first column is treated as a heading. Its text in B
						' is made bold, italic and centred.
						If Len(dT.Rows(i)(0).ToString) = 0 Then
							ExcelWorkSheet.Range("B" & (i + 14)).Font.Italic = True
							ExcelWorkSheet.Range("B" & (i + 14)).Font.Bold = True
							ExcelWorkSheet.Range("B" & (i + 14)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
						End If
						ExcelWorkSheet.Range("C" & (i + 14)).Value = dT.Rows(i)(2).ToString
						ExcelWorkSheet.Range("C" & (i + 14)).BorderAround(, Excel.XlBorderWeight.xlThin)
						ExcelWorkSheet.Range("C" & (i + 14)).WrapText = True
						ExcelWorkSheet.Range("C" & (i + 14)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
						' Quantity and amount are written as raw values, not strings, so they stay
						' numeric for the unit-price and SUM formulas.
						ExcelWorkSheet.Range("D" & (i + 14)).Value = dT.Rows(i)(3)
						ExcelWorkSheet.Range("D" & (i + 14)).BorderAround(, Excel.XlBorderWeight.xlThin)
						ExcelWorkSheet.Range("D" & (i + 14)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
						ExcelWorkSheet.Range("F" & (i + 14)).Value = dT.Rows(i)(5)
						ExcelWorkSheet.Range("F" & (i + 14)).BorderAround(, Excel.XlBorderWeight.xlThin)
						ExcelWorkSheet.Range("F" & (i + 14)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

						' The DBNull check has to come first, because a late-bound comparison of
						' DBNull with 0 would throw. A negative amount paints the whole row A–F
						' red.
						If IsDBNull(dT.Rows(i)(5)) = False Then
							If dT.Rows(i)(5) < 0 Then
								ExcelWorkSheet.Range("A" & i + 14 & ":F" & i + 14).Interior.Color = RGB(255, 0, 0)
							End If
						End If

						If dT.Rows(i)(3).ToString <> "" Then
							' The unit price is derived as amount / quantity, rounded to 2 places.
							' For example, F=1500 and D=4 give 375. It is written only when a
							' quantity is present, and a quantity of 0 shows Excel's division
							' error.
							ExcelWorkSheet.Range("E" & (i + 14)).Formula = "=ROUND(F" & (i + 14) & "/D" & (i + 14) & ", 2)"
						End If
						ExcelWorkSheet.Range("E" & (i + 14)).BorderAround(, Excel.XlBorderWeight.xlThin)
						ExcelWorkSheet.Range("E" & (i + 14)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

						' Only a true DBNull in column 0 makes the row bold. An empty-string item
						' number gets just the B styling from above.
						If IsDBNull(dT.Rows(i)(0)) Then
							ExcelWorkSheet.Range("A" & i + 14 & ":F" & i + 14).Font.Bold = True
						Else
							' Reads back what Excel stored in D and compares it with the source
							' text under VB's late-bound comparison. A mismatch shows the quantity
							' was converted on entry, and the cell is marked yellow.
							If dT.Rows(i)(3).ToString <> ExcelWorkSheet.Range("D" & (i + 14)).Value Then
								ExcelWorkSheet.Range("D" & (i + 14)).Interior.Color = RGB(255, 255, 0)
							End If
						End If


						ExcelWorkSheet.Range("A" & i + 14 & ":F" & i + 14).Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
						i += 1
						' The bar is set after the increment, so it reaches its maximum on the
						' last row.
						tsProgress.Value = i
					Loop
					' After the loop, i equals the row count, and the three total rows follow the
					' data directly. With 20 rows, the data fills rows 14–33 and the totals go in
					' rows 34, 35 and 36.
					ExcelWorkSheet.Range("B" & (i + 14)).Value = "Итого СМР + Индексы"
					ExcelWorkSheet.Range("B" & (i + 14)).Font.Bold = True
					ExcelWorkSheet.Range("B" & (i + 15)).Value = "НсП и НДС:"
					ExcelWorkSheet.Range("B" & (i + 15)).Font.Bold = True
					ExcelWorkSheet.Range("B" & (i + 16)).Value = "ВСЕГО ПО ВЕДОМОСТИ с НДС и НсП + Индексы"
					ExcelWorkSheet.Range("B" & (i + 16)).Font.Bold = True
					' The SUM covers exactly the data rows, 14 through i+13, rounded to whole
					' units.
					ExcelWorkSheet.Range("F" & (i + 14)).Formula = "=ROUND(SUM(F14:F" & (i + 13) & "), 0)"
					ExcelWorkSheet.Range("F" & (i + 14)).Font.Bold = True
					' Formula expects English syntax whatever the locale, so the rate is written
					' with a decimal point. A subtotal of 100000 gives 14000 here and 114000 as the
					' grand total.
					Dim Naidb = "0.14"
					ExcelWorkSheet.Range("F" & (i + 15)).Formula = "=ROUND(F" & (i + 14) & "*" & Naidb & ", 0)"
					ExcelWorkSheet.Range("F" & (i + 15)).Font.Bold = True
					' The grand total adds the subtotal and the tax line.
					ExcelWorkSheet.Range("F" & (i + 16)).Formula = "=F" & (i + 14) & "+F" & (i + 15)
					ExcelWorkSheet.Range("F" & (i + 16)).Font.Bold = True
					' Item amounts show two decimals, while the three total rows show whole
					' numbers to match their ROUND(…, 0).
					ExcelWorkSheet.Range("F14:F" & (i + 13)).NumberFormat = "#,##0.00"
					ExcelWorkSheet.Range("F" & (i + 14) & ":" & "F" & (i + 16)).NumberFormat = "#,##0"
					' This saves a cross-sheet reference to this sheet's grand total, e.g.
					' ='Смета_1'!F36, which the summary sheet later uses as a formula. The quotes
					' allow names that contain spaces; an apostrophe in the name is doubled.
					grdSvodka(colFormula.Index, a - 1).Value = "='" & Replace(ExcelWorkSheet.Name, "'", "''") & "'!F" & (i + 16)

					' Thin bottom borders under the subtotal and tax rows separate the three total
					' lines.
					ExcelWorkSheet.Range("A" & (i + 14) & ":" & "F" & (i + 14)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
					ExcelWorkSheet.Range("A" & (i + 14) & ":" & "F" & (i + 14)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThin
					ExcelWorkSheet.Range("A" & (i + 14) & ":" & "F" & (i + 14)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = (RGB(0, 0, 0))

					ExcelWorkSheet.Range("A" & (i + 15) & ":" & "F" & (i + 15)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
					ExcelWorkSheet.Range("A" & (i + 15) & ":" & "F" & (i + 15)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThin
					ExcelWorkSheet.Range("A" & (i + 15) & ":" & "F" & (i + 15)).Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = (RGB(0, 0, 0))
					' SelectedIndex -1 means no font was picked from the list, and Times New Roman
					' is used. The range reaches column G, past the page break.
					If cmbFontExcel.SelectedIndex = -1 Then
						ExcelWorkSheet.Range("A1:G" & (i + 16)).Font.Name = "Times New Roman"
					Else
						ExcelWorkSheet.Range("A1:G" & (i + 16)).Font.Name = cmbFontExcel.Text
					End If
					ExcelWorkSheet.Range("A1:G" & (i + 16)).Font.Size = 11
					' Draws an outline around everything from the column-number row down to the
					' grand total.
					ExcelWorkSheet.Range("A13:F" & (i + 16)).BorderAround2(Excel.XlLineStyle.xlContinuous, 3)
					rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) &
									 String.Format(" {0} успешно выгружено в Excel", tabResult.TabPages(a).Text) &
									 vbNewLine & rtfReport.Text
				Catch ex As Exception
					' The log entry names the failed tab, and the loop moves on to the next one.
					rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) &
									 String.Format(" {0} ошибка при создании листа. {1}", tabResult.TabPages(a).Text, ex.Message) &
									 vbNewLine & rtfReport.Text
				End Try
			Next
			' The summary has its own Try, so a failure here still lets the workbook be saved.
			' Adding with the Before argument set to sheet 1 puts the summary first. If a result
			' sheet already holds the name "Сводная", renaming throws into this Catch.
			Try
				ExcelWorkSheet = ExcelWorkBook.Sheets.Add(ExcelWorkBook.Sheets(1))
				ExcelWorkSheet.Name = "Сводная"
				ExcelWorkSheet.PageSetup.LeftMargin = 56.6
				ExcelWorkSheet.PageSetup.TopMargin = 17
				ExcelWorkSheet.PageSetup.RightMargin = 17
				ExcelWorkSheet.PageSetup.BottomMargin = 17

				ExcelWorkSheet.Range("A2").Value = "Сводная ведомость локальных смет"
				ExcelWorkSheet.Range("A2:C2").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
				ExcelWorkSheet.Range("A2").Font.Bold = True
				ExcelWorkSheet.Range("A2:C2").Merge()

				ExcelWorkSheet.Range("A3").Value = Lot
				ExcelWorkSheet.Range("A3:C3").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
				ExcelWorkSheet.Range("A3").Font.Bold = True
				ExcelWorkSheet.Range("A3:C3").Merge()
				ExcelWorkSheet.Range("A3").WrapText = True
				ExcelWorkSheet.Range("A3").RowHeight = 30
				' Widths copy the on-screen grdSvodka columns, converting pixels to Excel
				' character widths at 7 pixels each.
				ExcelWorkSheet.Range("A:A").ColumnWidth = grdSvodka.Columns(0).Width / 7
				ExcelWorkSheet.Range("B:B").ColumnWidth = grdSvodka.Columns(1).Width / 7
				ExcelWorkSheet.Range("C:C").ColumnWidth = grdSvodka.Columns(2).Width / 7

				ExcelWorkSheet.Range("A5").Value = "№ ведомости"
				ExcelWorkSheet.Range("A5").Font.Bold = True
				ExcelWorkSheet.Range("A5").BorderAround(, Excel.XlBorderWeight.xlThin)
				ExcelWorkSheet.Range("A5").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
				ExcelWorkSheet.Range("B5").Value = "Наименование ведомости"
				ExcelWorkSheet.Range("B5").Font.Bold = True
				ExcelWorkSheet.Range("B5").BorderAround(, Excel.XlBorderWeight.xlThin)
				ExcelWorkSheet.Range("B5").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
				ExcelWorkSheet.Range("C5").Value = "Общая стоимость (сом)"
				ExcelWorkSheet.Range("C5").Font.Bold = True
				ExcelWorkSheet.Range("C5").WrapText = True
				ExcelWorkSheet.Range("C5").BorderAround(, Excel.XlBorderWeight.xlThin)
				ExcelWorkSheet.Range("C5").Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

				' Each grdSvodka row k goes to sheet row k+6.
				For k = 0 To grdSvodka.Rows.Count - 1
					ExcelWorkSheet.Range("A" & (k + 6)).Value = grdSvodka.Rows(k).Cells(0).Value
					ExcelWorkSheet.Range("A" & (k + 6)).BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("A" & (k + 6)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("B" & (k + 6)).Value = grdSvodka.Rows(k).Cells(1).Value
					ExcelWorkSheet.Range("B" & (k + 6)).BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("B" & (k + 6)).WrapText = True
					' The formula saved during the sheet loop is written here, so each cost cell
					' stays a live link to its sheet's grand total. A row whose sheet failed keeps
					' whatever colFormula held before.
					ExcelWorkSheet.Range("C" & (k + 6)).Formula = grdSvodka(colFormula.Index, k).Value
					ExcelWorkSheet.Range("C" & (k + 6)).BorderAround(, Excel.XlBorderWeight.xlThin)
					ExcelWorkSheet.Range("C" & (k + 6)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
					ExcelWorkSheet.Range("C" & (k + 6)).NumberFormat = "#,##0.00"
					' When the loop ends, i equals the number of summary rows.
					i = k + 1
				Next

				ExcelWorkSheet.Range("A" & (i + 6)).Value = "Итого"
				ExcelWorkSheet.Range("A" & (i + 6)).Font.Bold = True
				ExcelWorkSheet.Range("A" & (i + 6)).BorderAround(, Excel.XlBorderWeight.xlThin)
				ExcelWorkSheet.Range("A" & (i + 6)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
				ExcelWorkSheet.Range("A" & (i + 6)).Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
				ExcelWorkSheet.Range("B" & (i + 6)).BorderAround(, Excel.XlBorderWeight.xlThin)
				' With 3 rows in rows 6–8, the total lands in row 9 as =SUM(C6:C8).
				ExcelWorkSheet.Range("C" & (i + 6)).Formula = "=SUM(C6:C" & (i + 5) & ")"
				ExcelWorkSheet.Range("C" & (i + 6)).NumberFormat = "#,##0.00"
				ExcelWorkSheet.Range("C" & (i + 6)).Font.Bold = True
				ExcelWorkSheet.Range("C" & (i + 6)).BorderAround(, Excel.XlBorderWeight.xlThin)
				ExcelWorkSheet.Range("C" & (i + 6)).Cells.HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
				ExcelWorkSheet.Range("A" & (i + 6)).Cells.VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
				If cmbFontExcel.SelectedIndex = -1 Then
					ExcelWorkSheet.Range("A1:C" & (i + 6)).Font.Name = "Times New Roman"
				Else
					ExcelWorkSheet.Range("A1:C" & (i + 6)).Font.Name = cmbFontExcel.Text
				End If
				ExcelWorkSheet.Range("A1:C" & (i + 6)).Font.Size = 11

			Catch ex As Exception
				rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) &
								 String.Format(" Ошибка при создании сводной таблицы. {0}", ex.Message) &
								 vbNewLine & rtfReport.Text
			End Try
			' Alerts are turned off so SaveAs overwrites an existing file without Excel prompting.
			' The dialog has already chosen the path.
			ExcelApp.DisplayAlerts = False
			Try
				ExcelWorkBook.SaveAs(s.FileName)
			Catch ex As Exception
				rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) &
								 String.Format(" Ошибка при сохранении книги. {0}", ex.Message) &
								 vbNewLine & rtfReport.Text
			End Try
			' Alerts are switched back on because Excel stays open and visible for the user.
			ExcelApp.DisplayAlerts = True
			tsProgress.Visible = False
			rtfReport.Text = FormatDateTime(Now, DateFormat.LongTime) & "Обработка завершена" & vbNewLine & rtfReport.Text
			' Excel is not told to quit, so the saved workbook stays open. Releasing the held
			' interop references and then collecting lets the Range wrappers created along the way
			' be freed too.
			Marshal.ReleaseComObject(ExcelWorkSheet)
			Marshal.ReleaseComObject(ExcelWorkBook)
			Marshal.ReleaseComObject(ExcelApp)
			GC.Collect()
			GC.WaitForPendingFinalizers()
		End If
	End Sub

End Class
