''' <summary>
''' A dialog that collects a font size and a choice of inner and/or outer layer. On load it switches
''' captions to English when that language is active and sets WeldeNor.Globals.GCBUNITS to 2. The OK
''' handler checks that at least one layer is ticked and validates the size box. It then copies the
''' values into the shared fields of AutoFabPanel.DLGV_LayerNo and closes with OK.
''' </summary>
Public Class Frm_SetLayerNo

#Region "Property"
    ''' <summary>
    ''' 20161127 設定為自動模式(隱藏部分不需要顯示的項目)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            Me.mmenu.Visible = Not (value)
        End Set
    End Property

    ''' <summary>
    ''' 字型大小
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GetSize() As Single
        Get
            Return Me.txtsize.Text
        End Get
        Set(ByVal Value As Single)
            ' A zero value falls back to "140": setting 0 shows 140, while setting 12.5 shows
            ' 12.5.
            Me.txtsize.Text = IIf(Value <> 0, Value, "140")
        End Set
    End Property

    ''' <summary>
    ''' 執行內層
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RunInnLayer() As Integer
        Get
            ' This returns a numeric flag of 1 or 0 rather than the Boolean itself.
            Return IIf(Me.chkinn.Checked, 1, 0)
        End Get
    End Property

    ''' <summary>
    ''' 執行外層
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RunOutLayer() As Integer
        Get
            Return IIf(Me.chkout.Checked, 1, 0)
        End Get
    End Property
#End Region

    Private Sub FrmSetLayerNo_Load(sender As Object, e As EventArgs) Handles Me.Load
        If MDL_IsEngLang() Then
            Me.Text = "Setting - Layer Order Num"
            Me.lblsize.Text = "Font Size :"
            Me.lbllayer.Text = MDL_GetProgramString(CLS_Strings.str_runlayer)

            Me.chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
            Me.chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
            '因將內外層字條放大，在此設定開始座標點
            Me.chkout.Location = New Point(Me.chkinn.Left + Me.chkinn.Size.Width + 10, Me.chkout.Location.Y)
        Else
            Me.Text = "圖層序號設定"
        End If

        ' This runs on every load, in either language.
        WeldeNor.Globals.GCBUNITS = 2
    End Sub

    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnok.Click
        ' If neither layer is ticked, the dialog stays open and DialogResult is left unset.
        If chkinn.Checked = False And chkout.Checked = False Then
            MsgBox("請選擇所要執行的圖層 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If

        Using mychk As New Cls_ScriptTools

            ' Any result other than Pass aborts here, so CDbl below only sees text that passed
            ' validation.
            If mychk.CheckTextBox(Me.txtsize, MyValueType.Ddouble, False, False, "140", Me.lblsize.Text) <> MyValueType.Pass Then
                Exit Sub
            End If
        End Using

        AutoFabPanel.DLGV_LayerNo.fontHeight = CDbl(Me.txtsize.Text)

        AutoFabPanel.DLGV_LayerNo.ChkInn = Me.chkinn.Checked
        AutoFabPanel.DLGV_LayerNo.ChkOut = Me.chkout.Checked

        ' Setting DialogResult closes the modal dialog. It only happens once the shared fields
        ' have been filled.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
