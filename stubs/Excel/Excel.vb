' Заглушка Microsoft.Office.Interop.Excel для машин без Excel и COM.
' Только типы и члены, которые вызывает F_Convert.tsExcel_Click; книгу строит и сохраняет ClosedXML.

Public Enum XlBorderWeight
    xlHairline = 1
    xlThin = 2
    xlMedium = -4138
    xlThick = 4
End Enum

Public Enum XlBordersIndex
    xlEdgeBottom = 9
End Enum

Public Enum XlHAlign
    xlHAlignCenter = -4108
End Enum

Public Enum XlVAlign
    xlVAlignCenter = -4108
End Enum

Public Enum XlLineStyle
    xlContinuous = 1
End Enum

Public Class Application
    ''' <summary>
    ''' Both properties are only stored here and nothing is shown, unlike Excel, where Visible shows
    ''' the application window.
    ''' </summary>
    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean = True
    Public ReadOnly Property Workbooks As New Workbooks
End Class

Public Class Workbooks
    Public Function Add() As Workbook
        Return New Workbook
    End Function
End Class

Public Class Workbook
    Private ReadOnly book As New XLWorkbook
    Public ReadOnly Property Sheets As Sheets

    Public Sub New()
        Sheets = New Sheets(book)
        Sheets.Add()
    End Sub

    Public ReadOnly Property ActiveSheet As Object
        Get
            ' Always the sheet at position 1, unlike Excel, where this is whichever sheet is
            ' active.
            Return Sheets(1)
        End Get
    End Property

    Public Sub SaveAs(Filename As Object)
        book.SaveAs(CStr(Filename))
    End Sub
End Class

Public Class Sheets
    Implements IEnumerable

    Private ReadOnly book As XLWorkbook

    Friend Sub New(book As XLWorkbook)
        Me.book = book
    End Sub

    Default Public ReadOnly Property Item(Index As Object) As Object
        Get
            ' Only a position is accepted here, because a sheet name fails in CInt, while Excel
            ' also takes a name.
            Return New Worksheet(book.Worksheet(CInt(Index)))
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return book.Worksheets.Count
        End Get
    End Property

    ''' <summary>
    ''' Без аргументов лист встаёт первым; Before ставит его перед листом, After - после.
    ''' </summary>
    Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Object
        Dim position As Integer = 1
        If Before IsNot Nothing Then position = CType(Before, Worksheet).Sheet.Position
        If After IsNot Nothing Then position = CType(After, Worksheet).Sheet.Position + 1
        Dim n As Integer = book.Worksheets.Count + 1
        Do While book.Worksheets.Contains("Лист" & n)
            n += 1
        Loop
        Return New Worksheet(book.Worksheets.Add("Лист" & n, position))
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return book.Worksheets.Select(Function(s) New Worksheet(s)).ToList().GetEnumerator()
    End Function
End Class

Public Class Worksheet
    Friend ReadOnly Sheet As IXLWorksheet

    Friend Sub New(sheet As IXLWorksheet)
        Me.Sheet = sheet
    End Sub

    Public Property Name As String
        Get
            Return Sheet.Name
        End Get
        Set(value As String)
            Sheet.Name = value
        End Set
    End Property

    Public ReadOnly Property Columns(Index As Object) As Range
        Get
            ' A column letter such as "A" fails in CInt here, while Excel accepts a letter or a
            ' number.
            Return New Range(Sheet.Column(CInt(Index)).AsRange())
        End Get
    End Property

    Public ReadOnly Property Range(Cell1 As Object) As Range
        Get
            Return New Range(Sheet.Range(CStr(Cell1)))
        End Get
    End Property

    Public ReadOnly Property VPageBreaks As New VPageBreaks(Me)
    Public ReadOnly Property PageSetup As New PageSetup(Me)
End Class

Public Class VPageBreaks
    Private ReadOnly owner As Worksheet

    Friend Sub New(owner As Worksheet)
        Me.owner = owner
    End Sub

    ''' <summary>Разрыв страницы перед первым столбцом диапазона.</summary>
    Public Function Add(Before As Range) As Object
        owner.Sheet.PageSetup.AddVerticalPageBreak(Before.Target.RangeAddress.FirstAddress.ColumnNumber - 1)
        Return Nothing
    End Function
End Class

''' <summary>Поля в пунктах, как в Excel; ClosedXML хранит их в дюймах.</summary>
Public Class PageSetup
    Private ReadOnly owner As Worksheet

    Friend Sub New(owner As Worksheet)
        Me.owner = owner
    End Sub

    Public WriteOnly Property LeftMargin As Double
        Set(value As Double)
            owner.Sheet.PageSetup.Margins.Left = value / 72
        End Set
    End Property

    Public WriteOnly Property TopMargin As Double
        Set(value As Double)
            owner.Sheet.PageSetup.Margins.Top = value / 72
        End Set
    End Property

    Public WriteOnly Property RightMargin As Double
        Set(value As Double)
            owner.Sheet.PageSetup.Margins.Right = value / 72
        End Set
    End Property

    Public WriteOnly Property BottomMargin As Double
        Set(value As Double)
            owner.Sheet.PageSetup.Margins.Bottom = value / 72
        End Set
    End Property
End Class

Public Class Range
    Friend ReadOnly Target As IXLRange

    Friend Sub New(range As IXLRange)
        Target = range
    End Sub

    Public ReadOnly Property Cells As Range
        Get
            Return Me
        End Get
    End Property

    ''' <summary>Стиль диапазона; у целых столбцов ("A:A") - стиль столбцов, а не миллиона ячеек.</summary>
    Friend ReadOnly Property Style As IXLStyle
        Get
            If Target.IsEntireColumn() Then Return Target.Worksheet.Columns(Target.RangeAddress.FirstAddress.ColumnNumber, Target.RangeAddress.LastAddress.ColumnNumber).Style
            Return Target.Style
        End Get
    End Property

    ''' <summary>
    ''' Читается значение первой ячейки: число, текст, логическое, дата или Nothing для пустой.
    ''' </summary>
    Public Property Value As Object
        Get
            ' Only the first cell is read, unlike Excel, which gives a two-dimensional array for a
            ' range of several cells.
            Dim v As XLCellValue = Target.FirstCell().Value
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case Else : Return v.ToString()
            End Select
        End Get
        Set(value As Object)
            Target.Value = If(IsDBNull(value), Blank.Value, XLCellValue.FromObject(value))
        End Set
    End Property

    Public WriteOnly Property Formula As Object
        Set(value As Object)
            Target.FormulaA1 = CStr(value)
        End Set
    End Property

    ''' <summary>Ширина в символах, как в Excel.</summary>
    Public WriteOnly Property ColumnWidth As Double
        Set(value As Double)
            Target.Worksheet.Columns(Target.RangeAddress.FirstAddress.ColumnNumber, Target.RangeAddress.LastAddress.ColumnNumber).Width = value
        End Set
    End Property

    Public WriteOnly Property RowHeight As Double
        Set(value As Double)
            Target.Worksheet.Rows(Target.RangeAddress.FirstAddress.RowNumber, Target.RangeAddress.LastAddress.RowNumber).Height = value
        End Set
    End Property

    Public WriteOnly Property NumberFormat As String
        Set(value As String)
            Style.NumberFormat.Format = value
        End Set
    End Property

    ''' <summary>xlHAlignCenter или xlVAlignCenter - по центру, остальное - выравнивание по умолчанию.</summary>
    Public WriteOnly Property HorizontalAlignment As XlHAlign
        Set(value As XlHAlign)
            Style.Alignment.Horizontal = If(value = XlHAlign.xlHAlignCenter, XLAlignmentHorizontalValues.Center, XLAlignmentHorizontalValues.General)
        End Set
    End Property

    Public WriteOnly Property VerticalAlignment As XlVAlign
        Set(value As XlVAlign)
            Style.Alignment.Vertical = If(value = XlVAlign.xlVAlignCenter, XLAlignmentVerticalValues.Center, XLAlignmentVerticalValues.Bottom)
        End Set
    End Property

    Public WriteOnly Property WrapText As Boolean
        Set(value As Boolean)
            Style.Alignment.WrapText = value
        End Set
    End Property

    Public Sub Merge()
        Target.Merge()
    End Sub

    Public ReadOnly Property Font As New Font(Me)
    Public ReadOnly Property Interior As New Interior(Me)

    Public ReadOnly Property Borders(Index As XlBordersIndex) As Border
        Get
            ' Index is ignored, so every edge maps to the bottom border, unlike Excel.
            Return New Border(Me)
        End Get
    End Property

    Public Function BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As XlBorderWeight = XlBorderWeight.xlThin) As Object
        Style.Border.OutsideBorder = BorderStyle(Weight)
        Return Nothing
    End Function

    Public Function BorderAround2(Optional LineStyle As Object = Nothing, Optional Weight As XlBorderWeight = XlBorderWeight.xlThin) As Object
        Return BorderAround(LineStyle, Weight)
    End Function

    Friend Shared Function BorderStyle(weight As XlBorderWeight) As XLBorderStyleValues
        Select Case weight
            Case XlBorderWeight.xlHairline : Return XLBorderStyleValues.Hair
            Case XlBorderWeight.xlThin : Return XLBorderStyleValues.Thin
            Case XlBorderWeight.xlThick : Return XLBorderStyleValues.Thick
            Case Else : Return XLBorderStyleValues.Medium
        End Select
    End Function

    ''' <summary>
    ''' Цвет Excel: число BGR (как даёт RGB). Структуру System.Drawing.Color, как и
    ''' COM, не принимает.
    ''' </summary>
    Friend Shared Function ToXLColor(value As Object) As XLColor
        Dim bgr As Integer = CInt(value)
        Return XLColor.FromArgb(bgr And &HFF, (bgr >> 8) And &HFF, (bgr >> 16) And &HFF)
    End Function
End Class

Public Class Font
    Private ReadOnly owner As Range

    Friend Sub New(owner As Range)
        Me.owner = owner
    End Sub

    Public WriteOnly Property Bold As Boolean
        Set(value As Boolean)
            owner.Style.Font.Bold = value
        End Set
    End Property

    Public WriteOnly Property Italic As Boolean
        Set(value As Boolean)
            owner.Style.Font.Italic = value
        End Set
    End Property

    Public WriteOnly Property Name As String
        Set(value As String)
            owner.Style.Font.FontName = value
        End Set
    End Property

    Public WriteOnly Property Size As Double
        Set(value As Double)
            owner.Style.Font.FontSize = value
        End Set
    End Property
End Class

Public Class Interior
    Private ReadOnly owner As Range

    Friend Sub New(owner As Range)
        Me.owner = owner
    End Sub

    Public WriteOnly Property Color As Object
        Set(value As Object)
            owner.Style.Fill.BackgroundColor = Range.ToXLColor(value)
        End Set
    End Property
End Class

''' <summary>Нижняя граница диапазона (xlEdgeBottom - единственная, что используется).</summary>
Public Class Border
    Private ReadOnly owner As Range

    Friend Sub New(owner As Range)
        Me.owner = owner
    End Sub

    Public WriteOnly Property LineStyle As XlLineStyle
        Set(value As XlLineStyle)
            ' The value is ignored and a thin bottom line is always set, whereas Excel applies the
            ' given style, including removing the line.
            owner.Style.Border.BottomBorder = XLBorderStyleValues.Thin
        End Set
    End Property

    Public WriteOnly Property Weight As XlBorderWeight
        Set(value As XlBorderWeight)
            owner.Style.Border.BottomBorder = Range.BorderStyle(value)
        End Set
    End Property

    Public WriteOnly Property Color As Object
        Set(value As Object)
            owner.Style.Border.BottomBorderColor = Range.ToXLColor(value)
        End Set
    End Property
End Class
