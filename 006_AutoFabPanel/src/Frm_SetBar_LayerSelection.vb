''' <summary>
''' Asks which layer kind's bar settings to open (Frm_SetPanelItems.btnsetbar). GetBtn gives the
''' kind's key (Strings_LayerKind.Map/Inn/Out/Mask); it stays Nothing after cancel.
''' </summary>
Public Class Frm_SetBar_LayerSelection

    Private sbtn As String

    Public ReadOnly Property GetBtn As String
        Get
            Return Me.sbtn
        End Get
    End Property

    Private Sub Frm_SetBar_LayerSelection_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        btnmap.Text = MDL_GetProgramString(Strings_LayerKind.Map)
        btninn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
        btnout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
        btnmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
    End Sub

    ''' <summary>
    ''' One handler serves all four kind buttons, and any sender other than btnmap, btninn or btnout
    ''' gives Mask. Setting DialogResult closes the form when it was shown with ShowDialog, and the
    ''' caller then reads GetBtn.
    ''' </summary>
    Private Sub btnkind_Click(sender As System.Object, e As System.EventArgs) Handles btnmap.Click, btninn.Click, btnout.Click, btnmask.Click
        If sender Is btnmap Then
            Me.sbtn = Strings_LayerKind.Map
        ElseIf sender Is btninn Then
            Me.sbtn = Strings_LayerKind.Inn
        ElseIf sender Is btnout Then
            Me.sbtn = Strings_LayerKind.Out
        Else
            Me.sbtn = Strings_LayerKind.Mask
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel writes no key: sbtn keeps whatever it held, and Load does not reset it either.
    ''' </summary>
    Private Sub btncnl_Click(sender As System.Object, e As System.EventArgs) Handles btncnl.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
