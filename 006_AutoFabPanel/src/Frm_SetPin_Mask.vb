''' <summary>
''' Dialog that edits the shared DLGV_PinMask settings: unit, aperture size and pin shape type. Load
''' sets the label texts, then fills the controls from DLGV_PinMask and shows the DLGV_PinMain pin
''' size in the mask's unit. Save checks the aperture size, writes the controls back to DLGV_PinMask
''' and returns OK.
''' </summary>
Public Class Frm_SetPin_Mask
    Private Sub SetStringImage()
        If bIsEng = False Then
            Me.Text = Me.Text
            Me.lblunit.Text = "Unit"
            Me.lblapersize.Text = Me.lblapersize.Text
            Me.lblpinshape.Text = "Pin Shape :"
            Me.optdonut1.Text = "Donut 1"
            Me.optdonut2.Text = "Donut 2"
            Me.optround.Text = "Round"
        End If
    End Sub

    Private Sub SetDialogvalue()
        dropunit.SelectedIndex = DLGV_PinMask.unit
        txtapersize.Text = DLGV_PinMask.size
        ' Type codes map as 0 donut 1, 1 round, 2 donut 2. Any other value leaves the radio
        ' buttons as designed.
        Select Case DLGV_PinMask.type
            Case 0
                optdonut1.Checked = True
            Case 1
                optround.Checked = True
            Case 2
                optdonut2.Checked = True
        End Select
        ' Depends on dropunit being set first. ConvertUnits is called only when the mask unit
        ' differs from the pin unit.
        If dropunit.SelectedIndex = DLGV_PinMain.unit Then
            txtpinholesize.Text = DLGV_PinMain.PinSize
        Else
            txtpinholesize.Text = WeldeNor.Gf.ConvertUnits(DLGV_PinMain.PinSize, DLGV_PinMain.unit, dropunit.SelectedIndex)
        End If
    End Sub

    Private Sub Frm_SetPin_Mask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        SetStringImage()
        SetDialogvalue()
    End Sub

    Private Sub btnsave_inner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave_inner.Click
        Using tmpclass As New Cls_ScriptTools
            'check the aperture size
            If tmpclass.CheckTextBox(txtapersize, MyValueType.Ddouble, False, False, DLGV_PinMask.size, Me.lblapersize.Text) <> MyValueType.Pass Then
                Exit Sub
            End If
        End Using
        'pass the value to dialogvalue

        DLGV_PinMask.unit = dropunit.SelectedIndex
        DLGV_PinMask.size = txtapersize.Text
        ' Select Case True takes the first checked option. If none is checked, the type keeps its
        ' previous value.
        Select Case True
            Case optdonut1.Checked
                DLGV_PinMask.type = 0
            Case optround.Checked
                DLGV_PinMask.type = 1
            Case optdonut2.Checked
                DLGV_PinMask.type = 2
        End Select
        ' For a dialog shown with ShowDialog, setting DialogResult also closes it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

End Class
