''' <summary>
''' A dialog that edits font height, font type and, for each layer kind (Map, Inn, Out, Mask, Silk,
''' Sai), an on/off flag with a text value, all kept in MdlMain.DLGV_Font2. On load it translates
''' captions when English is active, fills the controls from DLGV_Font2, creates a temporary view
''' layer and draws a sample string on it. The Inn values come from a child dialog and are gathered
''' into sinnvalue. Save validates the inputs, writes every control back to DLGV_Font2 and returns
''' OK. Closing the form by any route deletes the temporary layer.
''' </summary>
Public Class Frm_SetFont2
  Private _bEng As Boolean
  '==============
  Private stempUlayer As String
  Private sinnvalue As New List(Of String)
  '==============================================================================
  Private Sub SetStringImage()
    ' This overwrites the value that Load set from MDL_IsEngLang. The final value is what
    ' btninner_Click passes to the child dialog.
    _bEng = GP.bIsEng
    If _bEng Then
      Me.Text = MdlMain.MDL_GetProgramString(Strings_ItemKind.LayerRatio)
      mmenu_importrc.Text = MdlMain.MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)

      chkmap.Text = MdlMain.MDL_GetProgramString(Strings_LayerKind.Map)
      chkinn.Text = MdlMain.MDL_GetProgramString(Strings_LayerKind.Inn)
      chkout.Text = MdlMain.MDL_GetProgramString(Strings_LayerKind.Out)
      chkmask.Text = MdlMain.MDL_GetProgramString(Strings_LayerKind.Mask)
      chksilk.Text = MdlMain.MDL_GetProgramString(Strings_LayerKind.Silk)
      chksai.Text = MdlMain.MDL_GetProgramString(Strings_LayerKind.Sai)
    End If
  End Sub
  Private Sub SetDialogValue()
    ' A height of 0 means nothing has been saved yet, so the defaults are a height of 120 and font
    ' type index 1.
    If MdlMain.DLGV_Font2.fontHeight = 0 Then
      txtheight.Text = "120"
      dropfonttype.SelectedIndex = 1
    Else
      txtheight.Text = MdlMain.DLGV_Font2.fontHeight
      ' A negative stored font type falls back to index 1 so that SelectedIndex gets a valid
      ' value.
      dropfonttype.SelectedIndex = IIf(MdlMain.DLGV_Font2.fontType >= 0, MdlMain.DLGV_Font2.fontType, 1)
    End If
    chkmap.Checked = MdlMain.DLGV_Font2.ChkMap
    chkinn.Checked = MdlMain.DLGV_Font2.ChkInn
    chkout.Checked = MdlMain.DLGV_Font2.ChkOut
    chkmask.Checked = MdlMain.DLGV_Font2.ChkMask
    chksilk.Checked = MdlMain.DLGV_Font2.ChkSilk
    chksai.Checked = MdlMain.DLGV_Font2.ChkSai

    ' Each text box is enabled only while its checkbox is ticked, matching the CheckedChanged
    ' handlers below.
    txtmap.Enabled = chkmap.Checked
    txtinn.Enabled = chkinn.Checked
    txtout.Enabled = chkout.Checked
    txtmask.Enabled = chkmask.Checked
    txtsilk.Enabled = chksilk.Checked
    txtsai.Enabled = chksai.Checked

    If chkmap.Checked Then txtmap.Text = MdlMain.DLGV_Font2.MapValue
    ' Only the first Inn value is shown, and the Count guard covers an empty list. The full list
    ' is edited through btninner.
    If chkinn.Checked AndAlso MdlMain.DLGV_Font2.InnValue.Count > 0 Then txtinn.Text = MdlMain.DLGV_Font2.InnValue(0)
    If chkout.Checked Then txtout.Text = MdlMain.DLGV_Font2.OutValue
    If chkmask.Checked Then txtmask.Text = MdlMain.DLGV_Font2.MaskValue
    If chksilk.Checked Then txtsilk.Text = MdlMain.DLGV_Font2.SilkValue
    If chksai.Checked Then txtsai.Text = MdlMain.DLGV_Font2.SaiValue
  End Sub
  '==============================================================================
  Private Sub ShowResult()
    ' The preview draws fixed text, height, ratio and font. It does not read the values from the
    ' dialog controls.
    Dim One As String = "ABCDE12345"
    Dim U As New WeldeNor.ELayerGroup
    Dim Font As New WeldeNor.GCB_FONT(), oldunit As Integer = WeldeNor.Globals.GCBUNITS
    With U
      ' Every layer is first made available. The group is then narrowed to the temporary layer
      ' named in stempUlayer, whose first item receives the text.
      .Text = "all" : .SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LYR_AVAILABLE)
      .Text = stempUlayer
      Dim L As WeldeNor.EDatalayer = .Item(1)
      ' GCBUNITS is changed for the CreateText call only. The old value saved in oldunit is put
      ' back after the With block.
      L.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LYR_EDITABLE : WeldeNor.Globals.GCBUNITS = 2 : Font = 1 : Dim ratio As Double = 0.6
      L.CreateText(One, New WeldeNor.EDistance(1000), New WeldeNor.EDistance(1000), New WeldeNor.EDistance(150), 0, False, Font, False, New WeldeNor.EDistance(12), ratio, 1) '原点坐标偏上面一行,偏左面一列
      WeldeNor.Gf.Unmark()
      MDL_SetDisplaySuitLayer(L.LayerGroupText)
    End With
    WeldeNor.Globals.GCBUNITS = oldunit
  End Sub
  Private Function CheckValuePass() As Boolean
    Using Tools As New Cls_ScriptTools
      ' The height must pass as a double before the per-layer checks run.
      If Tools.CheckTextBox(txtheight, MyValueType.Ddouble, False, False, 120, lblfontheigh.Text) <> MyValueType.Pass Then Return False
    End Using
    ' Each ticked layer kind needs a non-empty value. Only the first one missing is reported, and
    ' the dialog stays open.
    If chkmap.Checked And txtmap.Text = "" Then
      MsgBox(MdlMain.MDL_GetProgramString(CLS_Strings.str_pleaseinput) & chkmap.Text, MsgBoxStyle.Information, "Message") : Return False
    ElseIf chkinn.Checked And txtinn.Text = "" Then
      MsgBox(MdlMain.MDL_GetProgramString(CLS_Strings.str_pleaseinput) & chkinn.Text, MsgBoxStyle.Information, "Message") : Return False
    ElseIf chkout.Checked And txtout.Text = "" Then
      MsgBox(MdlMain.MDL_GetProgramString(CLS_Strings.str_pleaseinput) & chkout.Text, MsgBoxStyle.Information, "Message") : Return False
    ElseIf chkmask.Checked And txtmask.Text = "" Then
      MsgBox(MdlMain.MDL_GetProgramString(CLS_Strings.str_pleaseinput) & chkmask.Text, MsgBoxStyle.Information, "Message") : Return False
    ElseIf chksilk.Checked And txtsilk.Text = "" Then
      MsgBox(MdlMain.MDL_GetProgramString(CLS_Strings.str_pleaseinput) & chksilk.Text, MsgBoxStyle.Information, "Message") : Return False
    ElseIf chksai.Checked And txtsai.Text = "" Then
      MsgBox(MdlMain.MDL_GetProgramString(CLS_Strings.str_pleaseinput) & chksai.Text, MsgBoxStyle.Information, "Message") : Return False
    End If
    Return True
  End Function
  Private Sub Frm_SetFont2_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' This runs on save and on cancel alike, so the temporary preview layer never outlives the
    ' dialog. Nothing is removed if the layer was never created.
    If stempUlayer <> "" Then MDL_RemoveThisDataLayer(stempUlayer)
  End Sub

  Private Sub Frm_SetFont2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.Icon = My.Resources.logo
    _bEng = MDL_IsEngLang()
    MDL_SetFormLocation2ViewMode(Me)
    SetStringImage()
    SetDialogValue()
    '===================================
    stempUlayer = MDL_CreateTempViewULayer()
    ShowResult()
  End Sub
  Private Sub chkmap_CheckedChanged(sender As Object, e As EventArgs) Handles chkmap.CheckedChanged
    txtmap.Enabled = chkmap.Checked
  End Sub
  Private Sub chkinn_CheckedChanged(sender As Object, e As EventArgs) Handles chkinn.CheckedChanged
    ' Inn values are entered through the child dialog, so this checkbox toggles the button rather
    ' than the text box.
    btninner.Enabled = chkinn.Checked
  End Sub
  Private Sub chkout_CheckedChanged(sender As Object, e As EventArgs) Handles chkout.CheckedChanged
    txtout.Enabled = chkout.Checked
  End Sub
  Private Sub chkmask_CheckedChanged(sender As Object, e As EventArgs) Handles chkmask.CheckedChanged
    txtmask.Enabled = chkmask.Checked
  End Sub
  Private Sub chksilk_CheckedChanged(sender As Object, e As EventArgs) Handles chksilk.CheckedChanged
    txtsilk.Enabled = chksilk.Checked
  End Sub
  Private Sub chksai_CheckedChanged(sender As Object, e As EventArgs) Handles chksai.CheckedChanged
    txtsai.Enabled = chksai.Checked
  End Sub
  Private Sub btninner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btninner.Click
    Dim d As New Frm_SetFont2_inner
    d.IsEngLang = _bEng
    ' sinnvalue is replaced only when the child dialog returns OK and reports multi-value use.
    ' Otherwise earlier values stay.
    If d.ShowDialog = Windows.Forms.DialogResult.OK AndAlso d.IsUseMultiTextValue Then
      sinnvalue.Clear()
      ' For example, a RowCount of 3 stores rows 0, 1 and 2, and txtinn then shows row 0.
      For i As Integer = 0 To d.RowCount - 1 '以当前需要的回路层数确定行数
        sinnvalue.Add(d.GetSetNameValue(i))
      Next
    End If
    d.Dispose()
    If sinnvalue.Count > 0 Then
      txtinn.Text = sinnvalue(0)
    End If
  End Sub

  Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
    If CheckValuePass() Then
      '以上检测无误
      MdlMain.DLGV_Font2.fontHeight = txtheight.Text
      MdlMain.DLGV_Font2.fontType = dropfonttype.SelectedIndex

      MdlMain.DLGV_Font2.ChkMap = chkmap.Checked
      MdlMain.DLGV_Font2.ChkInn = chkinn.Checked
      MdlMain.DLGV_Font2.ChkOut = chkout.Checked
      MdlMain.DLGV_Font2.ChkMask = chkmask.Checked
      MdlMain.DLGV_Font2.ChkSilk = chksilk.Checked
      MdlMain.DLGV_Font2.ChkSai = chksai.Checked

      MdlMain.DLGV_Font2.MapValue = txtmap.Text
      MdlMain.DLGV_Font2.InnValue = sinnvalue
      MdlMain.DLGV_Font2.OutValue = txtout.Text
      MdlMain.DLGV_Font2.MaskValue = txtmask.Text
      MdlMain.DLGV_Font2.SilkValue = txtsilk.Text
      MdlMain.DLGV_Font2.SaiValue = txtsai.Text
      ' Setting DialogResult closes the modal dialog. When validation fails, the dialog stays open
      ' and nothing is written.
      Me.DialogResult = Windows.Forms.DialogResult.OK
    End If
  End Sub

  Public WriteOnly Property IsAutoMode() As Boolean
    Set(ByVal value As Boolean)
      ' In auto mode the menu strip, which holds the import item, is hidden.
      mmenu.Visible = Not value
    End Set
  End Property


End Class
