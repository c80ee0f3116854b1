''' <summary>
''' Bar settings of the MAP layer: whether the bar item runs there, and whether it draws the panel
''' (keep-out) box and the bed (margin) box. Saves into DLGV_BarMap, which ClsLayerAct_Map reads.
''' </summary>
Public Class Frm_SetBar_Map

    Private Sub Frm_SetBar_Map_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        chkrun.Text = MDL_GetProgramString(CLS_Strings.str_RunThisItem)
        chkpanel.Text = MDL_GetProgramString(StringsDLGSetBar.keepout)
        chkmargin.Text = MDL_GetProgramString(StringsDLGSetBar.margin)
        chkrun.Checked = DLGV_BarMap.brun
        chkpanel.Checked = DLGV_BarMap.chkpanel
        chkmargin.Checked = DLGV_BarMap.chkmargin
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        DLGV_BarMap.brun = chkrun.Checked
        DLGV_BarMap.chkpanel = chkpanel.Checked
        DLGV_BarMap.chkmargin = chkmargin.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
