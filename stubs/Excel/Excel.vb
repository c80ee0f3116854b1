' Stand-in for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel), which is not
' to be had here: only the members 002_xlsBOMdll calls. An Application opens workbooks (.xls,
' .xlsx, .csv) read with NuGet ExcelDataReader; Range.Text is the cell as Excel shows it,
' formatted with NuGet ExcelNumberFormat. The sheet view (SheetView.vb) sets the selection.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Microsoft.Office.Interop.Excel

    <CoClass(GetType(ApplicationClass))>
    Public Interface Application
        ReadOnly Property ActiveWorkbook As Workbook
        ReadOnly Property ActiveCell As Range
        ReadOnly Property ActiveWindow As Window
        ReadOnly Property Workbooks As Workbooks
        Property DisplayFormulaBar As Boolean
        Function Intersect(Arg1 As Range, Arg2 As Range) As Range
        Sub Quit()
    End Interface

    <CoClass(GetType(WorkbookClass))>
    Public Interface Workbook
        ReadOnly Property ActiveSheet As Object
        Sub Close(Optional SaveChanges As Object = Nothing)
    End Interface

    Public Class ApplicationClass
        Implements Application

        ''' <summary>The instance last started and not quit: the Excel the browser opens files in.</summary>
        Friend Shared Running As ApplicationClass
        Private ReadOnly m_books As New Workbooks(Me)
        Private ReadOnly m_window As New Window(Me)
        Private m_formulaBar As Boolean = True

        Public Sub New()
            Running = Me
        End Sub

        Public ReadOnly Property ActiveWorkbook As Workbook Implements Application.ActiveWorkbook
            Get
                Return If(m_books.Count = 0, Nothing, m_books(m_books.Count))
            End Get
        End Property

        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, CType(ActiveWorkbook.ActiveSheet, Worksheet))
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range Implements Application.ActiveCell
            Get
                If ActiveSheet Is Nothing Then Return Nothing
                Dim a As Area = ActiveSheet.Selection.m_areas(0)
                Return CType(ActiveSheet.Cells(a.R1, a.C1), Range)
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window Implements Application.ActiveWindow
            Get
                Return m_window
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks Implements Application.Workbooks
            Get
                Return m_books
            End Get
        End Property

        Public Property DisplayFormulaBar As Boolean Implements Application.DisplayFormulaBar
            Get
                Return m_formulaBar
            End Get
            Set(value As Boolean)
                ' Only the flag is stored, and no formula bar is shown or hidden, unlike Excel.
                m_formulaBar = value
            End Set
        End Property

        ''' <summary>The cells both ranges cover; Nothing when they do not meet.</summary>
        Public Function Intersect(Arg1 As Range, Arg2 As Range) As Range Implements Application.Intersect
            Dim areas As New List(Of Area)
            For Each a As Area In Arg1.m_areas
                For Each b As Area In Arg2.m_areas
                    Dim c As New Area(Math.Max(a.R1, b.R1), Math.Max(a.C1, b.C1), Math.Min(a.R2, b.R2), Math.Min(a.C2, b.C2))
                    If c.R1 <= c.R2 AndAlso c.C1 <= c.C2 Then areas.Add(c)
                Next
            Next
            ' Arg2's sheet is not compared, so areas from another sheet are intersected as if they
            ' were on Arg1's sheet; Excel raises an error for ranges on different sheets.
            Return If(areas.Count = 0, Nothing, New Range(Arg1.Worksheet, areas))
        End Function

        Public Sub Quit() Implements Application.Quit
            m_books.m_list.Clear()
            If Running Is Me Then Running = Nothing
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly m_list As New List(Of Workbook)
        Private ReadOnly m_app As ApplicationClass

        Friend Sub New(app As ApplicationClass)
            m_app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>1-based, as in Excel.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                ' Only a number works here; Excel's Workbooks also takes a workbook's name.
                Return m_list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Opens the workbook (or activates it when already open).</summary>
        Public Function Open(Filename As String) As Workbook
            Dim book As WorkbookClass = Nothing
            For Each b As WorkbookClass In m_list
                If String.Equals(b.FullName, Path.GetFullPath(Filename), StringComparison.OrdinalIgnoreCase) Then book = b
            Next
            If book Is Nothing Then book = New WorkbookClass(m_app, Filename) Else m_list.Remove(book)
            m_list.Add(book)
            Return book
        End Function
    End Class

    Public Class WorkbookClass
        Implements Workbook

        Friend ReadOnly FullName As String
        Friend ReadOnly Sheets As New List(Of Worksheet)
        Private ReadOnly m_app As ApplicationClass
        Private m_active As Integer

        Public Sub New()
        End Sub

        Friend Sub New(app As ApplicationClass, fileName As String)
            m_app = app
            FullName = Path.GetFullPath(fileName)
            Using stream As FileStream = File.Open(FullName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                  reader As ExcelDataReader.IExcelDataReader = If(String.Equals(Path.GetExtension(FullName), ".csv", StringComparison.OrdinalIgnoreCase),
                      ExcelDataReader.ExcelReaderFactory.CreateCsvReader(stream, Nothing),
                      ExcelDataReader.ExcelReaderFactory.CreateReader(stream, Nothing))
                Do
                    Dim sheet As New Worksheet(Me, reader.Name)
                    Dim r As Integer = 0
                    While reader.Read()
                        r += 1
                        For c As Integer = 0 To reader.FieldCount - 1
                            Dim value As Object = reader.GetValue(c)
                            If value IsNot Nothing Then sheet.SetCell(r, c + 1, value, reader.GetNumberFormatString(c))
                        Next
                    End While
                    If reader.IsActiveSheet Then m_active = Sheets.Count
                    Sheets.Add(sheet)
                Loop While reader.NextResult()
            End Using
        End Sub

        Friend ReadOnly Property Application As ApplicationClass
            Get
                Return m_app
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object Implements Workbook.ActiveSheet
            Get
                Return Sheets(m_active)
            End Get
        End Property

        ''' <summary>
        ''' SaveChanges is ignored and nothing is ever written to the file, unlike Excel's Close.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing) Implements Workbook.Close
            If m_app IsNot Nothing Then m_app.Workbooks.m_list.Remove(Me)
        End Sub
    End Class

    Public Class Window
        Private ReadOnly m_app As ApplicationClass

        Friend Sub New(app As ApplicationClass)
            m_app = app
        End Sub

        ''' <summary>The selected range of the active sheet; Nothing with no workbook open.</summary>
        Public ReadOnly Property Selection As Object
            Get
                Return If(m_app.ActiveSheet Is Nothing, Nothing, m_app.ActiveSheet.Selection)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private Const MaxTextLen As Integer = 1024

        Friend ReadOnly Name As String
        Private ReadOnly m_book As WorkbookClass
        Private ReadOnly m_cells As New Dictionary(Of Long, String)
        Private m_selection As Range
        ''' <summary>Last used row and column (0 while the sheet is empty).</summary>
        Friend LastRow, LastCol As Integer
        ''' <summary>Set by the sheet view: shows a selection made through Range.Select.</summary>
        Friend ShowSelection As Action(Of Range)

        Friend Sub New(book As WorkbookClass, name As String)
            m_book = book
            Me.Name = name
        End Sub

        Friend Sub SetCell(row As Integer, col As Integer, value As Object, format As String)
            ' The text is fixed once, at load, with the current culture and no column width, so
            ' Excel's "####" for a number too wide for its column never appears here.
            Dim text As String = If(TypeOf value Is Boolean, CStr(value).ToUpperInvariant(), Convert.ToString(value, CultureInfo.CurrentCulture))
            If Not String.IsNullOrEmpty(format) AndAlso Not TypeOf value Is String Then
                Dim nf As New ExcelNumberFormat.NumberFormat(format)
                If nf.IsValid Then text = nf.Format(value, CultureInfo.CurrentCulture, False)
            End If
            If String.IsNullOrEmpty(text) Then Return
            ' Excel's Text gives at most 1024 characters.
            If text.Length > MaxTextLen Then text = text.Substring(0, MaxTextLen)
            m_cells(CLng(row) * Area.MaxCols + col) = text
            LastRow = Math.Max(LastRow, row)
            LastCol = Math.Max(LastCol, col)
        End Sub

        Friend Function CellText(row As Integer, col As Integer) As String
            Dim text As String = Nothing
            Return If(m_cells.TryGetValue(CLng(row) * Area.MaxCols + col, text), text, "")
        End Function

        Friend Property Selection As Range
            Get
                If m_selection Is Nothing Then m_selection = CType(Cells(1, 1), Range)
                Return m_selection
            End Get
            Set(value As Range)
                m_selection = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, New Area(1, 1, Area.MaxRows, Area.MaxCols))
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Cells.Rows
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, New Area(1, 1, Area.MaxRows, Area.MaxCols), RangeKind.Columns)
            End Get
        End Property

        ''' <summary>From A1 to the last used cell (A1 on an empty sheet).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' This range always starts at A1, whereas Excel's UsedRange starts at the first
                ' used cell.
                Return New Range(Me, New Area(1, 1, Math.Max(LastRow, 1), Math.Max(LastCol, 1)))
            End Get
        End Property

        ''' <summary>A range by its address: "$5:$9", "C:E", "A1", "$A$1:$B$4", several joined by commas.</summary>
        Public ReadOnly Property Range(Cell1 As Object) As Range
            Get
                Dim areas As New List(Of Area)
                For Each part As String In CStr(Cell1).Split(","c)
                    Dim ends() As String = part.Split(":"c)
                    If ends.Length > 2 Then Throw New COMException("Exception from HRESULT: 0x800A03EC")
                    Dim a As Area = ParseRef(ends(0)), b As Area = ParseRef(ends(ends.Length - 1))
                    areas.Add(New Area(Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2)))
                Next
                Return New Range(Me, areas)
            End Get
        End Property

        ' One end of an address: a cell ("$B$7"), a whole column ("$B") or a whole row ("$7").
        Private Shared Function ParseRef(text As String) As Area
            Dim s As String = text.Replace("$", "").Trim().ToUpperInvariant()
            Dim i As Integer = 0, col As Integer = 0, row As Integer = 0
            While i < s.Length AndAlso s(i) >= "A"c AndAlso s(i) <= "Z"c
                col = col * 26 + AscW(s(i)) - 64
                i += 1
            End While
            If i < s.Length AndAlso Not Integer.TryParse(s.Substring(i), NumberStyles.None, CultureInfo.InvariantCulture, row) Then row = -1
            If (col = 0 AndAlso row = 0) OrElse row < 0 OrElse row > Area.MaxRows OrElse col > Area.MaxCols OrElse (i < s.Length AndAlso row = 0) Then
                Throw New COMException("Exception from HRESULT: 0x800A03EC")
            End If
            ' A lone column ("C") or row ("7") is read as the whole column or row, where Excel
            ' wants both ends ("C:C", "7:7").
            If row = 0 Then Return New Area(1, col, Area.MaxRows, col)
            If col = 0 Then Return New Area(row, 1, row, Area.MaxCols)
            Return New Area(row, col, row, col)
        End Function
    End Class

    Friend Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>One rectangle of cells, rows R1 to R2 and columns C1 to C2, 1-based.</summary>
    Friend Structure Area
        Public Const MaxRows As Integer = 1048576
        Public Const MaxCols As Integer = 16384
        Public R1, C1, R2, C2 As Integer
        Public Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub
    End Structure

    Public Class Range
        Friend ReadOnly m_areas As List(Of Area)
        Private ReadOnly m_sheet As Worksheet
        Private ReadOnly m_kind As RangeKind

        Friend Sub New(sheet As Worksheet, area As Area, Optional kind As RangeKind = RangeKind.Cells)
            Me.New(sheet, New List(Of Area) From {area}, kind)
        End Sub

        Friend Sub New(sheet As Worksheet, areas As List(Of Area), Optional kind As RangeKind = RangeKind.Cells)
            m_sheet = sheet
            m_areas = areas
            m_kind = kind
        End Sub

        Private ReadOnly Property First As Area
            Get
                Return m_areas(0)
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return m_sheet
            End Get
        End Property

        ''' <summary>Cells(row, column); on Rows or Columns the row or column with that index.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim a As Area = First, i As Integer = CInt(RowIndex)
                Select Case m_kind
                    Case RangeKind.Rows
                        Return New Range(m_sheet, New Area(a.R1 + i - 1, a.C1, a.R1 + i - 1, a.C2))
                    Case RangeKind.Columns
                        Return New Range(m_sheet, New Area(a.R1, a.C1 + i - 1, a.R2, a.C1 + i - 1))
                End Select
                If ColumnIndex Is Nothing Then
                    Dim width As Integer = a.C2 - a.C1 + 1
                    Return New Range(m_sheet, New Area(a.R1 + (i - 1) \ width, a.C1 + (i - 1) Mod width, a.R1 + (i - 1) \ width, a.C1 + (i - 1) Mod width))
                End If
                Dim r As Integer = a.R1 + i - 1, c As Integer = a.C1 + CInt(ColumnIndex) - 1
                Return New Range(m_sheet, New Area(r, c, r, c))
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                ' Every area is kept, so Count sums the rows of all areas; Excel's Rows of a
                ' multi-area range holds only the first area's rows.
                Return New Range(m_sheet, m_areas, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Dim n As Integer = 0
                For Each a As Area In m_areas
                    Select Case m_kind
                        Case RangeKind.Rows : n += a.R2 - a.R1 + 1
                        Case RangeKind.Columns : n += a.C2 - a.C1 + 1
                        Case Else : n += (a.R2 - a.R1 + 1) * (a.C2 - a.C1 + 1)
                    End Select
                Next
                Return n
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return First.R1
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(m_sheet, m_areas.ConvertAll(Function(a) New Area(a.R1, 1, a.R2, Area.MaxCols)))
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(m_sheet, m_areas.ConvertAll(Function(a) New Area(1, a.C1, Area.MaxRows, a.C2)))
            End Get
        End Property

        Public ReadOnly Property Areas As Areas
            Get
                Return New Areas(m_areas.ConvertAll(Function(a) New Range(m_sheet, a)))
            End Get
        End Property

        ''' <summary>Absolute address, e.g. "$C:$C", "$5:$9", "$A$1", "$A$1:$B$4".</summary>
        Public ReadOnly Property Address As String
            Get
                Return String.Join(",", m_areas.ConvertAll(AddressOf AreaAddress))
            End Get
        End Property

        Private Shared Function AreaAddress(a As Area) As String
            If a.C1 = 1 AndAlso a.C2 = Area.MaxCols Then Return "$" & a.R1 & ":$" & a.R2
            If a.R1 = 1 AndAlso a.R2 = Area.MaxRows Then Return "$" & ColumnName(a.C1) & ":$" & ColumnName(a.C2)
            Dim first As String = "$" & ColumnName(a.C1) & "$" & a.R1
            Return If(a.R1 = a.R2 AndAlso a.C1 = a.C2, first, first & ":$" & ColumnName(a.C2) & "$" & a.R2)
        End Function

        Friend Shared Function ColumnName(col As Integer) As String
            Dim s As String = ""
            While col > 0
                s = ChrW(65 + (col - 1) Mod 26) & s
                col = (col - 1) \ 26
            End While
            Return s
        End Function

        ''' <summary>The first cell as Excel displays it.</summary>
        Public ReadOnly Property Text As Object
            Get
                ' Only the first cell's text is given, where Excel gives Null for a range whose
                ' cells show different text.
                Return m_sheet.CellText(First.R1, First.C1)
            End Get
        End Property

        Public Function [Select]() As Object
            m_sheet.Selection = Me
            If m_sheet.ShowSelection IsNot Nothing Then m_sheet.ShowSelection(Me)
            Return True
        End Function
    End Class

    Public Class Areas
        Private ReadOnly m_list As List(Of Range)

        Friend Sub New(list As List(Of Range))
            m_list = list
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_list.Count
            End Get
        End Property

        ''' <summary>1-based, as in Excel.</summary>
        Default Public ReadOnly Property Item(Index As Integer) As Range
            Get
                Return m_list(Index - 1)
            End Get
        End Property
    End Class

End Namespace
