''' <summary>
''' Dialog that switches DLGV_PinMap.mode between round (0) and donut (1). It is loaded from the
''' current mode and saved back with an OK result.
''' </summary>
Public Class Frm_SetPin_Map
    Private Sub Frm_SetPin_Map_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only 0 means round, so any other stored mode value opens with donut selected.
        If DLGV_PinMap.mode = 0 Then
            optround.Checked = True
        Else
            optdonut.Checked = True
        End If
    End Sub

    Private Sub btnsave_inner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsave_inner.Click

        If optround.Checked Then
            DLGV_PinMap.mode = 0
        Else
            DLGV_PinMap.mode = 1
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
