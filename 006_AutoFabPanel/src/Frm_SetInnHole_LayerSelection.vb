''' <summary>
''' Modal dialog that closes with OK and records which of its two buttons was pressed, for the
''' caller to read through GetBtn, or closes with Cancel.
''' </summary>
Public Class Frm_SetInnHole_LayerSelection

    ''' <summary>
    ''' Is Nothing until one of the OK buttons is clicked; Cancel leaves it unchanged.
    ''' </summary>
    Private sbtn As String

    Public ReadOnly Property GetBtn As String
        Get
            Return Me.sbtn
        End Get
    End Property

    Private Sub btncnl_Click(sender As System.Object, e As System.EventArgs) Handles btncnl.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Frm_SetInnHole_LayerSelection_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Call MDL_IsEngLang()
    End Sub

    Private Sub btninn_Click(sender As System.Object, e As System.EventArgs) Handles btninn.Click
        Me.sbtn = "btninn"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnout_Click(sender As System.Object, e As System.EventArgs) Handles btnout.Click
        ' The out button stores "btnrun", so callers must test GetBtn against that string.
        Me.sbtn = "btnrun"
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
