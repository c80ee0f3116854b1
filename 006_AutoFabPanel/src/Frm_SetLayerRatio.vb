' Presents a dialog that edits per-layer-kind X/Y ratio settings held in DLGV_Ratio, covering map,
' inn, out, mask, silk and sai. On load it labels the controls, fills them from DLGV_Ratio,
' creates a temporary view layer and draws a ratio-box preview on it. Saving validates every
' checked pair first and only then writes all values back and returns OK. Closing the form deletes
' the temporary layer again, so that layer lives exactly as long as the dialog.
Imports WeldeNor
Public Class Frm_SetLayerRatio
    ''' <summary>
    ''' Language flag used for labels and passed on to the preview action.
    ''' </summary>
    Private _bEng As Boolean
    ''' <summary>
    ''' Name of the temporary view layer; it stays empty until Load creates one, and FormClosing
    ''' uses it to delete that layer.
    ''' </summary>
    Private stempUlayer As String
    ''' <summary>
    ''' When true, the menu strip is hidden, which also hides the import command it holds.
    ''' </summary>
    WriteOnly Property IsAutoMode As Boolean
        Set(value As Boolean)
            mmenu.Visible = Not value
        End Set
    End Property
    ''' <summary>
    ''' Replaces the designer captions with program strings only when the flag read here is true.
    ''' Otherwise the existing captions stay as they are.
    ''' </summary>
    Private Sub SetStringImage()
        ' Reassigns _bEng from GP.bIsEng, so this value replaces the one Load set just before.
        _bEng = GP.bIsEng
        If _bEng Then
            Me.Text = MDL_GetProgramString(Strings_ItemKind.LayerRatio)
            mmenu_importrc.Text = MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)
            chkmap.Text = MDL_GetProgramString(Strings_LayerKind.Map)
            chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
            chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
            chkmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
            chksilk.Text = MDL_GetProgramString(Strings_LayerKind.Silk)
            chksai.Text = MDL_GetProgramString(Strings_LayerKind.Sai)


        End If
    End Sub
    ''' <summary>
    ''' Copies every stored flag and value into the controls, including values for unchecked kinds.
    ''' For example, an unchecked kind saved earlier shows "0" in both boxes.
    ''' </summary>
    Private Sub SetDIalogValue()
        chkmap.Checked = DLGV_Ratio.ChkMap
        chkinn.Checked = DLGV_Ratio.ChkInn
        chkout.Checked = DLGV_Ratio.ChkOut
        chkmask.Checked = DLGV_Ratio.ChkMask
        chksilk.Checked = DLGV_Ratio.ChkSilk
        chksai.Checked = DLGV_Ratio.ChkSai
        txtmapx.Text = DLGV_Ratio.MapX
        txtmapy.Text = DLGV_Ratio.MapY
        txtinnx.Text = DLGV_Ratio.InnX
        txtinny.Text = DLGV_Ratio.InnY
        txtoutx.Text = DLGV_Ratio.OutX
        txtouty.Text = DLGV_Ratio.OutY
        txtmaskx.Text = DLGV_Ratio.MaskX
        txtmasky.Text = DLGV_Ratio.MaskY
        txtsilkx.Text = DLGV_Ratio.SilkX
        txtsilky.Text = DLGV_Ratio.SilkY
        txtsaix.Text = DLGV_Ratio.SaiX
        txtsaiy.Text = DLGV_Ratio.SaiY
    End Sub

    ''' <summary>
    ''' Builds the preview on the temporary layer: it runs the ratio-box action there, clears marks
    ''' and makes that layer the displayed one.
    ''' </summary>
    Private Sub SHowResult()
        Dim aGLayerGroup As New ELayerGroup
        Dim aELayer As EDatalayer
        Dim aCreateBox As New ClsAct_CreateRatioBox
        aGLayerGroup.Text = "all"
        ' The view status is set while the group text is still "all", before the group is narrowed
        ' to the temporary layer.
        aGLayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_VIEW)
        aGLayerGroup.Text = stempUlayer
        ' Takes the first layer of the narrowed group; its group text names the layer the action
        ' runs on.
        aELayer = aGLayerGroup.Item(1)
        aCreateBox.IsEngLang = _bEng
        aCreateBox.RunLayer = aELayer.LayerGroupText
        aCreateBox.Act(True, False)
        Gf.Unmark()
        MDL_SetDisplaySuitLayer(aELayer.LayerGroupText)

    End Sub

    ''' <summary>
    ''' Returns False at the first failing box, so later boxes are not checked. Unchecked kinds are
    ''' skipped entirely, so their boxes may hold any text.
    ''' </summary>
    Private Function CHeckValuePass() As Boolean
        Using aChecker As New Cls_ScriptTools
            ' Each kind needs both X and Y to pass as doubles, and the stored value and a caption
            ' such as "Map-X" are passed along for the checker.
            If chkmap.Checked Then
                If aChecker.CheckTextBox(txtmapx, MyValueType.Ddouble, False, False, DLGV_Ratio.MapX, chkmap.Text & "-X") <> MyValueType.Pass Then Return False
                If aChecker.CheckTextBox(txtmapy, MyValueType.Ddouble, False, False, DLGV_Ratio.MapY, chkmap.Text & "-Y") <> MyValueType.Pass Then Return False
            End If
            If chkinn.Checked Then
                If aChecker.CheckTextBox(txtinnx, MyValueType.Ddouble, False, False, DLGV_Ratio.InnX, chkinn.Text & "-X") <> MyValueType.Pass Then Return False
                If aChecker.CheckTextBox(txtinny, MyValueType.Ddouble, False, False, DLGV_Ratio.InnY, chkinn.Text & "-Y") <> MyValueType.Pass Then Return False
            End If
            If chkout.Checked Then
                If aChecker.CheckTextBox(txtoutx, MyValueType.Ddouble, False, False, DLGV_Ratio.OutX, chkout.Text & "-X") <> MyValueType.Pass Then Return False
                If aChecker.CheckTextBox(txtouty, MyValueType.Ddouble, False, False, DLGV_Ratio.OutY, chkout.Text & "-Y") <> MyValueType.Pass Then Return False
            End If
            If chkmask.Checked Then
                If aChecker.CheckTextBox(txtmaskx, MyValueType.Ddouble, False, False, DLGV_Ratio.MaskX, chkmask.Text & "-X") <> MyValueType.Pass Then Return False
                If aChecker.CheckTextBox(txtmasky, MyValueType.Ddouble, False, False, DLGV_Ratio.MaskY, chkmask.Text & "-Y") <> MyValueType.Pass Then Return False
            End If
            If chksilk.Checked Then
                If aChecker.CheckTextBox(txtsilkx, MyValueType.Ddouble, False, False, DLGV_Ratio.SilkX, chksilk.Text & "-X") <> MyValueType.Pass Then Return False
                If aChecker.CheckTextBox(txtsilky, MyValueType.Ddouble, False, False, DLGV_Ratio.SilkY, chksilk.Text & "-Y") <> MyValueType.Pass Then Return False
            End If
            If chksai.Checked Then
                If aChecker.CheckTextBox(txtsaix, MyValueType.Ddouble, False, False, DLGV_Ratio.SaiX, chksai.Text & "-X") <> MyValueType.Pass Then Return False
                If aChecker.CheckTextBox(txtsaiy, MyValueType.Ddouble, False, False, DLGV_Ratio.SaiY, chksai.Text & "-Y") <> MyValueType.Pass Then Return False
            End If

        End Using
        Return True
    End Function



    ''' <summary>
    ''' Removes the temporary layer only if one was created, so closing before Load finished does
    ''' nothing here.
    ''' </summary>
    Private Sub Frm_SetLayerRatio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If stempUlayer <> "" Then MDL_RemoveThisDataLayer(stempUlayer)
    End Sub

    Private Sub Frm_SetLayerRatio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()
        MDL_SetFormLocation2ViewMode(Me)
        SetStringImage()
        SetDIalogValue()
        ' The temporary layer must exist before SHowResult, which narrows its group to this name.
        stempUlayer = MDL_CreateTempViewULayer()
        SHowResult()

    End Sub

    ''' <summary>
    ''' Saving requires at least one checked kind and all checked values valid. If either condition
    ''' fails, the dialog stays open and DLGV_Ratio is left unchanged.
    ''' </summary>
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Dim bAnyOneSelected As Boolean = False
        ' Only check boxes placed directly on the form are counted, and the loop stops at the
        ' first checked one.
        For Each aCheckBox As CheckBox In Me.Controls.OfType(Of CheckBox)()
            If aCheckBox.Checked Then
                bAnyOneSelected = True
                Exit For
            End If
        Next
        If bAnyOneSelected = False Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_notselectanyitem), MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If
        ' Validation comes before every write, which makes the CDbl calls below safe from bad text
        ' and keeps the save all-or-nothing.
        If CHeckValuePass() Then
            DLGV_Ratio.ChkMap = chkmap.Checked
            DLGV_Ratio.ChkInn = chkinn.Checked
            DLGV_Ratio.ChkOut = chkout.Checked
            DLGV_Ratio.ChkMask = chkmask.Checked
            DLGV_Ratio.ChkSilk = chksilk.Checked
            DLGV_Ratio.ChkSai = chksai.Checked

            If chkmap.Checked Then
                DLGV_Ratio.MapX = CDbl(txtmapx.Text)
                DLGV_Ratio.MapY = CDbl(txtmapy.Text)

            Else
                ' Unchecked kinds are stored as 0 rather than keeping the typed text. For example,
                ' an unchecked map with "1.5" saves MapX = 0.
                DLGV_Ratio.MapX = 0
                DLGV_Ratio.MapY = 0
            End If
            If chkinn.Checked Then
                DLGV_Ratio.InnX = CDbl(txtinnx.Text)
                DLGV_Ratio.InnY = CDbl(txtinny.Text)
            Else
                DLGV_Ratio.InnX = 0
                DLGV_Ratio.InnY = 0
            End If
            If chkout.Checked Then
                DLGV_Ratio.OutX = CDbl(txtoutx.Text)
                DLGV_Ratio.OutY = CDbl(txtouty.Text)
            Else
                DLGV_Ratio.OutX = 0
                DLGV_Ratio.OutY = 0
            End If
            If chkmask.Checked Then
                DLGV_Ratio.MaskX = CDbl(txtmaskx.Text)
                DLGV_Ratio.MaskY = CDbl(txtmasky.Text)
            Else
                DLGV_Ratio.MaskX = 0
                DLGV_Ratio.MaskY = 0
            End If
            If chksilk.Checked Then
                DLGV_Ratio.SilkX = CDbl(txtsilkx.Text)
                DLGV_Ratio.SilkY = CDbl(txtsilky.Text)
            Else
                DLGV_Ratio.SilkX = 0
                DLGV_Ratio.SilkY = 0
            End If
            If chksai.Checked Then
                DLGV_Ratio.SaiX = CDbl(txtsaix.Text)
                DLGV_Ratio.SaiY = CDbl(txtsaiy.Text)
            Else
                DLGV_Ratio.SaiX = 0
                DLGV_Ratio.SaiY = 0
            End If
            ' Setting DialogResult closes a modally shown form, which raises FormClosing and
            ' removes the temporary layer.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Exit Sub
        End If
    End Sub




End Class
