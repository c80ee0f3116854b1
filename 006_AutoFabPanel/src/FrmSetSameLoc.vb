' Edits the donut settings held in DLGV_SameLoc. On load it fills the controls from those shared
' values, and on save it validates the inputs and writes them back. The caller reads DLGV_SameLoc
' once the dialog returns OK. A failed check changes nothing and keeps the dialog open.
Option Explicit On 

Public Class FrmSetSameLoc
    Private _bEng As Boolean

    ''' <summary>
    ''' Only the English branch sets captions; otherwise the designer's captions stay as they are.
    ''' </summary>
    Private Sub SetStringImage()
        ' Re-read from GP here, so this value, not the one Load stored, decides the language.
        _bEng = GP.bIsEng
        If _bEng = True Then
            Me.lblunit.Text = "Unit"
            Me.Text = "Setting - " & MDL_GetProgramString(Strings_ItemKind.sameloc)
            Me.lblsize.Text = "Donut size :"
            Me.lblthick.Text = "Donut width :"
            Me.lbldist.Text = "Dist per donut :"
            Me.lbllayer.Text = MDL_GetProgramString(CLS_Strings.str_runlayer)
            Me.chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
            Me.chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
        End If
    End Sub

    Private Sub SetDialogValue()
        ' The stored unit is used directly as an index, so it must fall within dropunit's items.
        Me.dropunit.SelectedIndex = DLGV_SameLoc.Unit
        Me.txtdonutsize.Text = DLGV_SameLoc.DonutSize
        Me.txtdonutthick.Text = DLGV_SameLoc.DonutThick
        Me.txtdonutdist.Text = DLGV_SameLoc.DonutDist
        Me.chkinn.Checked = DLGV_SameLoc.ChkInn
        Me.chkout.Checked = DLGV_SameLoc.ChkOut
    End Sub

    Private Sub ShowResult()

    End Sub

    ''' <summary>
    ''' Checks stop at the first failure. A run layer must be ticked, then size and width must pass
    ''' CheckTextBox. Width must also be smaller than size: size 2 with width 2 is rejected, while
    ''' width 1.5 passes. Only after that is the distance checked.
    ''' </summary>
    Private Function CheckValuePass() As Boolean
        Dim _bPass As Boolean = True
        Dim _iRtn As Integer
        Dim _ddSize, _ddThick As Double
        If Me.chkinn.Checked = False And Me.chkout.Checked = False Then
            MsgBox("請選擇執行圖層 !", MsgBoxStyle.Information, "Message")
            Return False
        End If
        Using _scrtips As New Cls_ScriptTools
            _iRtn = _scrtips.CheckTextBox(txtdonutsize, MyValueType.Ddouble, False, False, DLGV_SameLoc.DonutSize, lblsize.Text)
            If _iRtn <> MyValueType.Pass Then Return False
            _iRtn = _scrtips.CheckTextBox(txtdonutthick, MyValueType.Ddouble, False, False, DLGV_SameLoc.DonutThick, lblthick.Text)
            If _iRtn <> MyValueType.Pass Then Return False
            _ddSize = CDbl(txtdonutsize.Text)
            _ddThick = CDbl(txtdonutthick.Text)
            If _ddThick >= _ddSize Then
                MsgBox("「厚度」不得大於「外徑尺寸」!", MsgBoxStyle.Information, "訊息")
                Return False
            End If
            _iRtn = _scrtips.CheckTextBox(txtdonutdist, MyValueType.Ddouble, False, False, DLGV_SameLoc.DonutDist, lbldist.Text)
            If _iRtn <> MyValueType.Pass Then Return False
        End Using
        Return _bPass
    End Function

    Private Sub FrmSetSameLoc_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        _bEng = MDL_IsEngLang()
        SetStringImage()
        SetDialogValue()
    End Sub

    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnsave.Click
        If CheckValuePass() = False Then Return

        ' Stored values change only after every check has passed; setting DialogResult closes the
        ' modal dialog with OK.
        DLGV_SameLoc.Unit = Me.dropunit.SelectedIndex
        DLGV_SameLoc.ChkInn = Me.chkinn.Checked
        DLGV_SameLoc.ChkOut = Me.chkout.Checked
        DLGV_SameLoc.DonutSize = CDbl(Me.txtdonutsize.Text)
        DLGV_SameLoc.DonutThick = CDbl(Me.txtdonutthick.Text)
        DLGV_SameLoc.DonutDist = CDbl(Me.txtdonutdist.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
