''' <summary>
''' A dialog for editing the minimum width, gap and ring values of the inner and outer layers,
''' stored in DLGV_LwGap. On load it sets the captions, copies the stored values into the controls,
''' creates a temporary view layer and draws label text on it. Closing the form removes that layer.
''' Saving needs at least one checked box in either group box, then validates the six text boxes and
''' only after that writes everything back and sets DialogResult to OK.
''' </summary>
Public Class Frm_SetLWGap

    ''' <summary>
    ''' Set first on Load and then overwritten in SetStringImage from GP.bIsEng, so ShowResult uses
    ''' the GP.bIsEng value.
    ''' </summary>
    Private _bEng As Boolean
    ''' <summary>
    ''' Name of the temporary layer created on Load. An empty value means no layer exists to remove
    ''' when the form closes.
    ''' </summary>
    Private stempUlayer As String
    ''' <summary>
    ''' True hides the menu, so the option to load record values is not offered in auto mode.
    ''' </summary>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal bValue As Boolean)
            mmenu.Visible = Not (bValue)
        End Set
    End Property
#Region "Function"

    Private Sub SetStringImage()
        Dim str As String
        Text = MDL_GetProgramString(Strings_ItemKind.LineWgap)

        _bEng = GP.bIsEng

        ' Only the English captions are set here; otherwise the captions already on the controls
        ' are kept.
        If _bEng = True Then
            str = MDL_GetProgramString(Strings_LayerKind.Inn)
            gpinn.Text = str
            str = MDL_GetProgramString(Strings_LayerKind.Out)
            gpout.Text = str

            mmenu_importrc.Text = "Load Record Value"
            chklw_inn.Text = "Min Width"
            lblgap_inn.Text = "Min Gap"
            chkring_inn.Text = "Min Ring"

            chklw_out.Text = "Min Width"
            lblgap_out.Text = "Min Gap"
            chkring_out.Text = "Min Ring"
        End If
        Return
    End Sub
    ''' <summary>
    ''' Fills every check box and text box from DLGV_LwGap, so reopening the dialog shows the last
    ''' saved values.
    ''' </summary>
    Private Sub SetDialogValue()
        chklw_inn.Checked = DLGV_LwGap.ChkLW_Inn
        chkring_inn.Checked = DLGV_LwGap.ChkRing_Inn
        chklw_out.Checked = DLGV_LwGap.ChkLW_out
        chkring_out.Checked = DLGV_LwGap.ChkRing_out

        txtlw_inn.Text = CStr(DLGV_LwGap.LW_inn)
        txtgap_inn.Text = CStr(DLGV_LwGap.Gap_inn)
        txtring_inn.Text = CStr(DLGV_LwGap.Ring_inn)

        txtlw_out.Text = CStr(DLGV_LwGap.LW_out)
        txtgap_out.Text = CStr(DLGV_LwGap.Gap_out)
        txtring_out.Text = CStr(DLGV_LwGap.Ring_out)
        Return
    End Sub
    Private Sub ShowResult()
        Dim pLs As New WeldeNor.ELayerGroup
        Dim unit As Integer
        Dim pLu As WeldeNor.EDatalayer
        Dim text_format As New WeldeNor.GCB_FONT
        Dim size As Double

        unit = WeldeNor.Globals.GCBUNITS

        pLs.Text = "all"
        ' Selecting "all" first unmarks every layer, so only the temporary layer is marked when
        ' CreateText runs.
        pLs.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.EDIT_UNMARKED)
        pLs.Text = stempUlayer
        ' Switching Text to the temporary layer name makes Item(1) that layer. Load must therefore
        ' create the layer before calling this method.
        pLu = pLs.Item(1)
        pLu.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.EDIT_MARKED


        ' The EDistance values below are read in mils until the unit is set back after the text.
        WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCU_MIL
        text_format = WeldeNor.GCB_FONT.GCFT_ARIAL
        size = 0.6

        ' Labels are drawn only in English mode, so in other modes the temporary layer stays
        ' empty.
        If _bEng = True Then
            pLu.CreateText("MinTrace/Gap:", New WeldeNor.EDistance(1000), New WeldeNor.EDistance(1000), _
                           New WeldeNor.EDistance(150), 0, False, text_format, False, New WeldeNor.EDistance(12), size, 1)
            pLu.CreateText("MinRing:", New WeldeNor.EDistance(1000), New WeldeNor.EDistance(840), _
                           New WeldeNor.EDistance(150), 0, False, text_format, False, New WeldeNor.EDistance(12), size, 1)
        End If

        ' Restores the unit saved at the start so the rest of the program keeps its own unit
        ' setting.
        WeldeNor.Globals.GCBUNITS = unit
        WeldeNor.Gf.Unmark()
        ' Unmarks the layers again before displaying the temporary layer's group.
        Call MDL_SetDisplaySuitLayer(pLu.LayerGroupText)
        Return
    End Sub
    ''' <summary>
    ''' Returns True without checking any text box when all four boxes are unchecked. Otherwise it
    ''' stops at the first text box that fails.
    ''' </summary>
    Private Function CheckValuePass() As Boolean

        Using cClsScr As New Cls_ScriptTools
            If chklw_inn.Checked OrElse chkring_inn.Checked OrElse chklw_out.Checked OrElse chkring_out.Checked Then
                ' All six boxes are checked whichever one is ticked. For example, ticking only
                ' inner Min Ring still requires the outer width to pass.
                If cClsScr.CheckTextBox(txtlw_inn, MyValueType.Ddouble, False, False, CStr(DLGV_LwGap.LW_inn), chklw_inn.Text) <> MyValueType.Pass Then
                    Return False
                End If
                If cClsScr.CheckTextBox(txtgap_inn, MyValueType.Ddouble, False, False, CStr(DLGV_LwGap.Gap_inn), lblgap_inn.Text) <> MyValueType.Pass Then
                    Return False
                End If
                If cClsScr.CheckTextBox(txtring_inn, MyValueType.Ddouble, False, False, CStr(DLGV_LwGap.Ring_inn), chkring_inn.Text) <> MyValueType.Pass Then
                    Return False
                End If
                If cClsScr.CheckTextBox(txtlw_out, MyValueType.Ddouble, False, False, CStr(DLGV_LwGap.LW_out), chklw_inn.Text) <> MyValueType.Pass Then
                    Return False
                End If
                If cClsScr.CheckTextBox(txtgap_out, MyValueType.Ddouble, False, False, CStr(DLGV_LwGap.Gap_out), lblgap_out.Text) <> MyValueType.Pass Then
                    Return False
                End If
                If cClsScr.CheckTextBox(txtring_out, MyValueType.Ddouble, False, False, CStr(DLGV_LwGap.Ring_out), chkring_inn.Text) <> MyValueType.Pass Then
                    Return False
                End If
            End If
        End Using
        Return True
    End Function

#End Region

#Region "Event"

    ''' <summary>
    ''' Runs on every close, saved or cancelled, so the temporary layer never outlives the dialog.
    ''' </summary>
    Private Sub Frm_SetLWGap_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If stempUlayer <> "" Then
            Call MDL_RemoveThisDataLayer(stempUlayer)
        End If
    End Sub
    Private Sub Frm_SetLWGap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()
        Call MDL_SetFormLocation2ViewMode(Me)
        Call SetStringImage()
        ' SetStringImage runs before ShowResult so that _bEng is final when the labels are drawn.
        Call SetDialogValue()
        stempUlayer = MDL_CreateTempViewULayer()
        Call ShowResult()
    End Sub
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        Dim bPass As Boolean

        bPass = False

        ' Scans every check box in both group boxes, and the outer group is scanned only if the
        ' inner group has none checked.
        For Each [cObj] As CheckBox In gpinn.Controls.OfType(Of CheckBox)()
            If [cObj].Checked = True Then
                bPass = True
                Exit For
            End If
        Next

        If bPass = False Then
            For Each [cObj] As CheckBox In gpout.Controls.OfType(Of CheckBox)()
                If [cObj].Checked = True Then
                    bPass = True
                    Exit For
                End If
            Next
        End If

        If bPass = False Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_notselectanyitem), MsgBoxStyle.Exclamation, "Message")
            Return
        End If


        ' On a failed check nothing is stored and DialogResult stays unset, so the dialog remains
        ' open for correction.
        If CheckValuePass() = True Then
            DLGV_LwGap.ChkLW_Inn = chklw_inn.Checked
            DLGV_LwGap.ChkLW_out = chklw_out.Checked
            DLGV_LwGap.ChkRing_Inn = chkring_inn.Checked
            DLGV_LwGap.ChkRing_out = chkring_out.Checked

            DLGV_LwGap.LW_inn = CDbl(txtlw_inn.Text)
            DLGV_LwGap.LW_out = CDbl(txtlw_out.Text)
            DLGV_LwGap.Gap_inn = CDbl(txtgap_inn.Text)
            DLGV_LwGap.Gap_out = CDbl(txtgap_out.Text)
            DLGV_LwGap.Ring_inn = CDbl(txtring_inn.Text)
            DLGV_LwGap.Ring_out = CDbl(txtring_out.Text)
            ' Setting OK closes a modally shown form and tells the caller that DLGV_LwGap now
            ' holds the new values.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

        Return
    End Sub

#End Region

End Class
