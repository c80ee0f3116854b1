' Stand-in for the WebBrowser control in which FrmExtractBOM shows the BOM workbook: Internet
' Explorer hosting Excel as an ActiveX document, whose selection the dialog reads from the running
' Excel. Mono's WebBrowser shows nothing and never raises DocumentCompleted. This control of the
' same name, compiled into the part, takes the place of System.Windows.Forms.WebBrowser: it opens a
' workbook in the running Excel stand-in (Excel.vb) and shows its active sheet in a grid whose
' selection is Excel's selection, shows any other file as text, and raises DocumentCompleted
' once the document is shown, after Navigate has returned.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.IO
Imports Microsoft.Office.Interop.Excel

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

        Private ReadOnly m_grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False, .MultiSelect = True,
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect, .RowHeadersWidth = 56}
        Private ReadOnly m_text As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = ScrollBars.Both, .Font = New Font(FontFamily.GenericMonospace, 9), .Visible = False}
        Private m_sheet As Worksheet
        Private m_showing As Boolean

        Public Sub New()
            Controls.Add(m_grid)
            Controls.Add(m_text)
            AddHandler m_grid.SelectionChanged, AddressOf GridSelectionChanged
        End Sub

        Public Sub Navigate(url As Uri)
            Navigate(url, False)
        End Sub

        Public Sub Navigate(url As Uri, newWindow As Boolean)
            Dim file As String = url.LocalPath
            Try
                Select Case Path.GetExtension(file).ToUpperInvariant()
                    Case ".XLS", ".XLSX", ".CSV"
                        Dim app As ApplicationClass = If(ApplicationClass.Running, New ApplicationClass())
                        ShowSheet(CType(app.Workbooks.Open(file).ActiveSheet, Worksheet))
                    Case Else
                        m_text.Text = IO.File.ReadAllText(file)
                        m_text.Visible = True
                        m_grid.Visible = False
                End Select
            Catch ex As Exception When TypeOf ex Is InvalidDataException OrElse ex.GetType().Namespace.StartsWith("ExcelDataReader")
                ' Not a workbook: the browser's error page, and the document is never completed.
                m_text.Text = "The page cannot be displayed" & vbCrLf & vbCrLf & ex.Message
                m_text.Visible = True
                m_grid.Visible = False
                Return
            End Try
            Dim timer As New Timer With {.Interval = 1}
            AddHandler timer.Tick, Sub()
                                       timer.Dispose()
                                       RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(url))
                                   End Sub
            timer.Start()
        End Sub

        Private Sub ShowSheet(sheet As Worksheet)
            m_sheet = sheet
            sheet.ShowSelection = AddressOf ShowSelection
            m_showing = True
            m_grid.Rows.Clear()
            m_grid.Columns.Clear()
            Dim lastCol As Integer = Math.Max(sheet.LastCol, 1)
            For c As Integer = 1 To lastCol
                m_grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = Range.ColumnName(c), .SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
            For r As Integer = 1 To Math.Max(sheet.LastRow, 1)
                Dim values(lastCol - 1) As Object
                For c As Integer = 1 To lastCol
                    values(c - 1) = sheet.CellText(r, c)
                Next
                m_grid.Rows(m_grid.Rows.Add(values)).HeaderCell.Value = CStr(r)
            Next
            m_grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            m_grid.Visible = True
            m_text.Visible = False
            m_showing = False
            ShowSelection(sheet.Selection)
        End Sub

        ' Range.Select: the grid shows the range as its selection.
        Private Sub ShowSelection(rng As Range)
            m_showing = True
            m_grid.ClearSelection()
            For Each a As Area In rng.m_areas
                For r As Integer = a.R1 To Math.Min(a.R2, m_grid.RowCount)
                    For c As Integer = a.C1 To Math.Min(a.C2, m_grid.ColumnCount)
                        m_grid(c - 1, r - 1).Selected = True
                    Next
                Next
            Next
            m_showing = False
        End Sub

        ' The user's selection becomes Excel's: the selected cells, as rectangles (areas).
        Private Sub GridSelectionChanged(sender As Object, e As EventArgs)
            If m_showing OrElse m_sheet Is Nothing OrElse m_grid.SelectedCells.Count = 0 Then Return
            Dim byRow As New SortedDictionary(Of Integer, List(Of Integer))
            For Each cell As DataGridViewCell In m_grid.SelectedCells
                If Not byRow.ContainsKey(cell.RowIndex + 1) Then byRow(cell.RowIndex + 1) = New List(Of Integer)
                byRow(cell.RowIndex + 1).Add(cell.ColumnIndex + 1)
            Next
            Dim areas As New List(Of Area)
            For Each row As KeyValuePair(Of Integer, List(Of Integer)) In byRow
                Dim cols As List(Of Integer) = row.Value
                cols.Sort()
                Dim i As Integer = 0
                While i < cols.Count
                    Dim j As Integer = i
                    While j + 1 < cols.Count AndAlso cols(j + 1) = cols(j) + 1
                        j += 1
                    End While
                    Dim c1 As Integer = cols(i), c2 As Integer = cols(j), r As Integer = row.Key
                    ' A run of the same columns right below an area extends that area.
                    Dim k As Integer = areas.FindIndex(Function(a) a.C1 = c1 AndAlso a.C2 = c2 AndAlso a.R2 = r - 1)
                    If k >= 0 Then areas(k) = New Area(areas(k).R1, c1, r, c2) Else areas.Add(New Area(r, c1, r, c2))
                    i = j + 1
                End While
            Next
            m_sheet.Selection = New Range(m_sheet, areas)
        End Sub
    End Class

End Namespace
