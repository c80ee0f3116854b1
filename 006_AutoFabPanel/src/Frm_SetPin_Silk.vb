' Dialog for editing the text-layer pin settings stored in DLGV_PinSilk. On load it sets English
' captions when the program runs in English, then fills the controls from DLGV_PinSilk. The hole
' size shown comes from DLGV_PinMain. Saving checks the donut-hole box and writes only the unit
' and size back.
Imports WeldeNor
Public Class Frm_SetPin_Silk
    Private Sub SetStringImage()
        If MDL_IsEngLang() = True Then
            Me.Text = "Pin Setting- Text Layer"
            Me.lblunit.Text = "Unit"
            Me.lblapersize.Text = "Donut Hole inner dia."
            Me.lblpinholesize.Text = "Hole size"
        End If

    End Sub
    Private Sub SetDialogValue()
        Me.dropunit.SelectedIndex = DLGV_PinSilk.unit
        Me.txtapersize.Text = DLGV_PinSilk.size
        ' The hole size is stored in DLGV_PinMain's unit, so it is converted into the unit shown
        ' here only when the two units differ.
        If Me.dropunit.SelectedIndex <> DLGV_PinMain.unit Then
            Me.txtpinholesize.Text = Gf.ConvertUnits(DLGV_PinMain.PinSize, DLGV_PinMain.unit, Me.dropunit.SelectedIndex)
        Else
            Me.txtpinholesize.Text = DLGV_PinMain.PinSize
        End If

    End Sub


    Private Sub Frm_SetPin_Silk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        SetStringImage()
        SetDialogValue()
    End Sub

    Private Sub btnsave_inner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave_inner.Click
        Using sToolUtl As New Cls_ScriptTools
            ' If the check fails, the sub exits before DLGV_PinSilk changes and before
            ' DialogResult is set, so the dialog stays open.
            If sToolUtl.CheckTextBox(Me.txtapersize, MyValueType.Ddouble, False, False, DLGV_PinSilk.size, Me.lblapersize.Text) <> MyValueType.Pass Then Exit Sub
        End Using

        DLGV_PinSilk.unit = Me.dropunit.SelectedIndex
        DLGV_PinSilk.size = Me.txtapersize.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
