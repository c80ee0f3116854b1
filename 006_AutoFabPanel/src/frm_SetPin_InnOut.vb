' Edits the pin settings of one board layer, inner or outer, in a dialog: the unit, the aperture
' size, an outer-only mask flag and one shape per pin, chosen in a grid with a combo column and a
' preview image column. The caller sets IsInnLayer and PinCount before showing the form. Load then
' runs four steps in a fixed order: build the shape list and its images, fill the fields, build
' the columns, then add one row per pin. The combo items come from the shape list, so that list
' must be filled before the columns are built. Save writes everything back to DLGV_PinINN or
' DLGV_PinOut, storing each pin's shape as its position in the shape list.
Imports WeldeNor

Public Class frm_SetPin_InnOut
    ''' <summary>
    ''' Column names shared by the column list and the Select Case branches that decide which kind
    ''' of grid column to build.
    ''' </summary>
    Private Structure Struct_ColumnName
        Public Shared pno As String = "grdcol_pinno"
        Public Shared ptype As String = "grdcol_pintype"
        Public Shared pimg As String = "grdcol_pinimage"
    End Structure
    ''' <summary>
    ''' Describes one grid column; width is applied after all columns exist, matched by position.
    ''' </summary>
    Private Structure Struct_Column
        Dim name As String
        Dim header As String
        Dim width As Double
    End Structure
    Private ColumnDataList As New List(Of Struct_Column)
    ''' <summary>
    ''' Localized shape names in a fixed order; a name's index here is the value stored in pinType,
    ''' so reordering entries changes the meaning of saved data.
    ''' </summary>
    Private STLst_shape As New List(Of String)

    Private _binn As Boolean    'true-inner layer,false-out layer
    ''' <summary>
    ''' Also disables the mask checkbox for the inner layer, because only the outer layer stores
    ''' bMaskArea.
    ''' </summary>
    Public WriteOnly Property IsInnLayer() As Boolean
        Set(ByVal value As Boolean)
            _binn = value : chkmaskpin.Enabled = Not value
        End Set
    End Property
    Private _icount As Integer
    ''' <summary>
    ''' Number of grid rows; pins are numbered from 1 to this value.
    ''' </summary>
    Public WriteOnly Property PinCount() As Integer
        Set(ByVal value As Integer)
            _icount = value
        End Set
    End Property
    Private bENG As Boolean

    Private icurcol As Integer
    Private icurrow As Integer
 
    '根據傳入之bool值設定視窗標題
    Private Sub SetStringImage()
        bENG = MDL_IsEngLang()
        If bENG Then ' English
            If _binn Then
                Me.Text = Me.Text & "Inner Layer"
            Else
                Me.Text = Me.Text & "Out Layer"
            End If
        Else               ' Chinese
            If _binn Then
                Me.Text = Me.Text & "內層項目"
            Else
                Me.Text = Me.Text & "外層項目"
            End If
        End If
        FillListShape()
    End Sub
    '填入DLG介面設定值
    Private Sub SetDialogValue()
        If _binn Then
            dropunit.SelectedIndex = DLGV_PinINN.unit
            txtapersize.Text = DLGV_PinINN.size
        Else
            dropunit.SelectedIndex = DLGV_PinOut.unit
            txtapersize.Text = DLGV_PinOut.size
            chkmaskpin.Checked = DLGV_PinOut.bMaskArea
        End If
        ' Keeps the loaded aperture size so the save check has a fallback value.
        ddefaultsize = CDbl(txtapersize.Text)
        ' When the dialog unit differs from the main unit, the pin hole size goes through
        ' Gf.ConvertUnits; otherwise it is shown unchanged.
        If dropunit.SelectedIndex <> DLGV_PinMain.unit Then
            txtpinholesize.Text = Gf.ConvertUnits(DLGV_PinMain.PinSize, DLGV_PinMain.unit, dropunit.SelectedIndex)
        Else
            txtpinholesize.Text = DLGV_PinMain.PinSize
        End If
    End Sub

    Private Sub SetColumnDataStructure()
        Dim icount As Integer = 0
        With dgv
            'step1.Set Column Data Header
            Dim strpno As String, strshape As String, strimg As String
            If MDL_IsEngLang() Then
                strpno = "Pin No (Left->Right)"
                strshape = "PIn Shape"
                strimg = "Image show"
            Else
                strpno = "Pin位號 (從左至右)"
                strshape = "Pin 形狀"
                strimg = "圖示"
            End If
            ColumnDataList.Add(New Struct_Column With {.header = strpno, .name = Struct_ColumnName.pno, .width = 175})
            ColumnDataList.Add(New Struct_Column With {.header = strshape, .name = Struct_ColumnName.ptype, .width = 200})
            ColumnDataList.Add(New Struct_Column With {.header = strimg, .name = Struct_ColumnName.pimg, .width = 120})

            ' Each list entry becomes a plain text column, a combo column with one item per shape
            ' name, or an image column, chosen by its name.
            For Each scol As Struct_Column In ColumnDataList
                Dim stype As String = scol.name
                Select Case stype
                    Case Struct_ColumnName.pno
                        .Columns.Add(scol.name, scol.header)
                    Case Struct_ColumnName.ptype
                        Dim dc As New DataGridViewComboBoxColumn()
                        dc.Name = scol.name
                        dc.HeaderText = scol.header
                        dc.FlatStyle = FlatStyle.Flat
                        For Each s In STLst_shape
                            dc.Items.Add(s)
                        Next
                        .Columns.Add(dc)
                    Case Struct_ColumnName.pimg
                        Dim cimg As New DataGridViewImageColumn
                        cimg.Name = scol.name
                        cimg.HeaderText = scol.header
                        .Columns.Add(cimg)
                End Select
            Next
            ' An empty column set means the build failed, so the dialog reports an error and
            ' returns Abort.
            If .Columns.Count > 0 Then
                .Columns(0).ReadOnly = True  'pin no 不開放編輯
                'set column width ... 
                icount = 0
                ' Widths are read from ColumnDataList by position, which holds only because the
                ' columns were added in list order and nothing else was added.
                For Each col As DataGridViewColumn In dgv.Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    col.Width = ColumnDataList(icount).width
                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    icount += 1
                Next
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Else
                MsgBox("設定欄位發生錯誤 ! ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "訊息")
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End With
    End Sub
    Private Sub SetGridData()
        Dim strheight As Integer = 51
        ' pinType is read at indices 1 through _icount; each stored index picks the shape name for
        ' the combo cell and its preview image. Example: a stored 3 gives "Round Clear" in
        ' English.
        For i As Integer = 1 To _icount
            Dim shape As String
            Dim spinno As String
            If _binn Then
                shape = STLst_shape(DLGV_PinINN.pinType(i))
            Else
                shape = STLst_shape(DLGV_PinOut.pinType(i))
            End If
            If bENG Then
                spinno = "The " & i & "th PIN"
            Else
                spinno = "第 " & i & "個PIN"
            End If
            Dim ipic As Image = GetImage(shape)
            ' Rows get a fixed height of 51 so the preview image has room.
            dgv.Rows.Add(New Object() {spinno, shape, ipic}) : dgv.Rows(dgv.RowCount - 1).Height = strheight
        Next
    End Sub

    ''' <summary>
    ''' Hashtable.Add throws on a duplicate key, so this must run only once per form; Load calls it
    ''' once, through SetStringImage.
    ''' </summary>
    Private Sub FillListShape()
        Dim strAdd As String
        '1.Donut clear
        If Not bENG Then
            strAdd = "甜甜圈(負片)"
        Else
            strAdd = "Donut Clear"
        End If
        STLst_shape.Add(strAdd)
        ImgTable.Add(strAdd, My.Resources.PinType1)
        '2.Donut + Round Clear
        If Not bENG Then
            strAdd = "甜甜圈 + 圓形刮層"
        Else
            strAdd = "Donut + Round Clear"
        End If
        STLst_shape.Add(strAdd)
        ImgTable.Add(strAdd, My.Resources.PInType2)
        '3.Donut + Square Clear
        If Not bENG Then
            strAdd = "甜甜圈 + 方形刮層"
        Else
            strAdd = "Donut + Square Clear"
        End If
        STLst_shape.Add(strAdd)
        ImgTable.Add(strAdd, My.Resources.PinType3)
        '4.Round Clear
        If Not bENG Then
            strAdd = "圓形(負片)"
        Else
            strAdd = "Round Clear"
        End If
        STLst_shape.Add(strAdd)
        ImgTable.Add(strAdd, My.Resources.PinType4)
        '5.Round + Square Clear
        If Not bENG Then
            strAdd = "圓形 + 方形刮層"
        Else
            strAdd = "Round + Square Clear"
        End If
        STLst_shape.Add(strAdd)
        ImgTable.Add(strAdd, My.Resources.PinType5)
    End Sub
    Private ImgTable As New Hashtable
    Private ddefaultsize As Double
    ''' <summary>
    ''' Scans every entry and keeps the image whose key equals the text; when nothing matches, the
    ''' disable image is returned.
    ''' </summary>
    Private Function GetImage(ByVal stext As String) As Image
        Dim icon As Image = My.Resources.disable
        For Each elem As DictionaryEntry In ImgTable
            If elem.Key = stext Then
                icon = elem.Value
            End If
        Next
        Return icon
    End Function
    ''' <summary>
    ''' Returns the first matching position, or 0 when the text is not in the list, so an unknown
    ''' value is saved as the first shape. Example: "Round + Square Clear" returns 4.
    ''' </summary>
    Private Function GetShapeIndex(ByVal stext As String) As Integer
        Dim idx As Integer = 0
        For i As Integer = 0 To STLst_shape.Count - 1
            If STLst_shape(i) = stext Then
                idx = i
                Exit For
            End If
        Next
        Return idx
    End Function
    '----------------------------
    '   CONTROLS EVENT
    '----------------------------
    Private Sub frm_SetPin_InnOut_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        Me.Text = Me.Text
        bENG = GP.bIsEng
        ' Order matters: the shape list must exist before the columns and rows, and the columns
        ' before rows are added.
        SetStringImage()        'STEP1.
        SetDialogValue()        'STEP2.
        SetColumnDataStructure()  'STEP3.
        SetGridData()          'STEP4
    End Sub

    Private Sub dgv_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
        icurcol = dgv.CurrentCell.ColumnIndex
        icurrow = dgv.CurrentCell.RowIndex
        Dim curRow As DataGridViewRow = dgv.Rows(icurrow)
        Select Case icurcol
            Case 1      'pin type
                dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)
                curRow.Cells(2).Value = GetImage(dgv.CurrentCell.Value)
        End Select
    End Sub
    ''' <summary>
    ''' The grid reuses one editing ComboBox, so the handler is removed before it is added again;
    ''' without that, every edit would add one more subscription.
    ''' </summary>
    Private Sub dgv_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv.EditingControlShowing
        icurcol = dgv.CurrentCell.ColumnIndex
        ' The row is stored here because the combo selection handler has no row of its own to
        ' refer to.
        icurrow = dgv.CurrentCell.RowIndex
        Select Case icurcol
            Case 1  '連接事件
                Dim combo As ComboBox = TryCast(e.Control, ComboBox)
                RemoveHandler combo.SelectedIndexChanged, AddressOf ColumnComboSelectionChanged
                AddHandler combo.SelectedIndexChanged, AddressOf ColumnComboSelectionChanged
        End Select
    End Sub
    ''' <summary>
    ''' Updates the preview as soon as a shape is picked, before the cell value is committed.
    ''' </summary>
    Private Sub ColumnComboSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim combo As ComboBox = TryCast(sender, ComboBox)
        dgv.Rows(icurrow).Cells(2).Value = GetImage(combo.Text)
    End Sub
    Private Sub btnsave_inner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave_inner.Click
        Dim cs As New Cls_ScriptTools
        Dim err As New DataGridViewComboBoxCell
        Dim iPinCount, ishapeidx As Integer
        ' Values are written back only when the aperture size check passes; otherwise the dialog
        ' stays open.
        Select Case cs.CheckTextBox(txtapersize, MyValueType.Ddouble, False, False, ddefaultsize, lblapersize.Text)
            Case MyValueType.Pass
                If _binn Then
                    DLGV_PinINN.unit = dropunit.SelectedIndex
                    DLGV_PinINN.size = CDbl(txtapersize.Text)
                Else
                    DLGV_PinOut.unit = dropunit.SelectedIndex
                    DLGV_PinOut.size = CDbl(txtapersize.Text)
                    DLGV_PinOut.bMaskArea = chkmaskpin.Checked
                End If

                ' The counter is incremented before use, so rows map to pinType indices 1, 2, 3
                ' and so on, matching how SetGridData read them.
                iPinCount = 0
                For Each row As DataGridViewRow In dgv.Rows
                    iPinCount += 1
                    ishapeidx = GetShapeIndex(row.Cells(1).Value)
                    If _binn Then
                        DLGV_PinINN.pinType(iPinCount) = ishapeidx
                    Else
                        DLGV_PinOut.pinType(iPinCount) = ishapeidx
                    End If
                Next
                ' Setting DialogResult to OK closes the modal dialog and tells the caller the
                ' stored values changed.
                Me.DialogResult = Windows.Forms.DialogResult.OK
        End Select
    End Sub

End Class
