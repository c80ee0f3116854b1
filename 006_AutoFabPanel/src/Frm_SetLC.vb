' A settings dialog that previews a generated pattern on a temporary physical-layer view and
' stores the entered values. On load it fills the controls from the shared DLGV_LC values, gets a
' temporary view index and draws a first preview. The redraw button repeats the preview from the
' current control values. The save button copies the controls back into DLGV_LC and sets
' DialogResult to OK. Closing the form removes the temporary view.
Option Explicit On

Imports WeldeNor

Public Class Frm_SetLC
    ''' <summary>
    ''' Index of the temporary view layer, with zero meaning none; redraw and closing act only when
    ''' it is positive.
    ''' </summary>
    Private iplview As Integer
    Private _bEng As Boolean
    ''' <summary>
    ''' Stays True until the first preview has built the view's data layers, so later previews reuse
    ''' those layers instead of adding more.
    ''' </summary>
    Private bfirstshow As Boolean = True

    Private Sub SetStringImage()
        ' Overwrites the flag Load set from MDL_IsEngLang; captions are replaced only for
        ' non-English, otherwise the designer texts stay.
        _bEng = GP.bIsEng
        If _bEng = False Then
            lblunit.Text = "Unit"
            chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
            chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
            chkmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
            chksilk.Text = MDL_GetProgramString(Strings_LayerKind.Silk)
            chksai.Text = MDL_GetProgramString(Strings_LayerKind.Sai)
        End If
    End Sub

    Private Sub SetDialogValue()
        ' The stored unit index also selects the preview line width in ShowResult.
        Me.dropunit.SelectedIndex = DLGV_LC.Unit
        Me.txtdistX.Text = DLGV_LC.DistX
        Me.txtdistY.Text = DLGV_LC.DistY
        Me.txtleng.Text = DLGV_LC.Length
        Me.chkmap.Checked = DLGV_LC.ChkMap
        Me.chkinn.Checked = DLGV_LC.ChkInn
        Me.chkout.Checked = DLGV_LC.ChkOut
        Me.chkmask.Checked = DLGV_LC.ChkMask
        Me.chksilk.Checked = DLGV_LC.ChkSilk
        Me.chksai.Checked = DLGV_LC.ChkSai
    End Sub

    Private Sub ShowResult()
        Dim plmap As EPhysicalLayers = New EPhysicalLayers
        Dim plview As EPhysicalLayer

        Dim dainn As EDatalayer
        Dim daout As EDatalayer
        Dim daper As EDatalayer
        Dim datop As EDatalayer
        Dim dasln As EDatalayer
        Dim dasup As EDatalayer

        Dim lyout As ELayerGroup = New ELayerGroup()
        Dim lyinn As ELayerGroup = New ELayerGroup

        Dim I As Integer
        Dim itable As Integer

        Dim actlc As ClsAct_CreateLC = New ClsAct_CreateLC
        Dim structdb As Struct_DialogValue_LC = New Struct_DialogValue_LC
        Dim tolval As Double

        If CheckValuePass() = False Then
            Return
        End If

        If bfirstshow = True Then
            ' Load normally has already fetched a view index, so this acquires one only if it is
            ' still zero.
            If iplview = 0 Then
                iplview = MDL_GetTempViewPL(True)
            End If
            plview = plmap.Item(iplview)
            plview.Name = "Map"
            MDL_RemoveDataLayersInPLView(plview)
            itable = MDL_GetFabPanelTable(True)

            ' Two passes each insert a layer after position 0 and then name and colour the layer
            ' at position 1, giving it the active tool list of the fab panel table.
            For I = 1 To 2
                plview.AddNewDataLayerAfterNth(0)
                dasup = plview.GetNthDataLayer(1)
                If I = 1 Then
                    dasup.Name = "keepout"
                    dasup.TraceColor = GCB_COLOR.COLOR_WHITE
                    dasup.PadColor = GCB_COLOR.COLOR_WHITE
                Else
                    dasup.Name = "Font"
                    dasup.PadColor = GCB_COLOR.COLOR_YELLOW
                    dasup.TraceColor = GCB_COLOR.COLOR_YELLOW
                End If
                dasup.SetToolList(GCB_TOOL_LIST_TYPE.TOOL_LIST_ACTIVE, itable, GCB_TOO_FEW_TOOLS_ACTION.TOO_FEW_NONE)
            Next
            bfirstshow = False
            ' Layer names are "P", the view index, a dot and a position; with iplview = 3 they are
            ' "P3.1" and "P3.2".
            lyinn.Text = "P" & iplview & ".1"
            lyout.Text = "P" & iplview & ".2"
            ' The panel box goes into the ".2" layer only on the first show, because later
            ' previews clear just the ".1" layer.
            MDL_CreateViewPanelBox(lyout.Text)
            lyout.SetEditStatus(GCB_LAYER_EDIT_STATUS.LAYER_EDIT_NOW)
        Else
            lyinn.Text = "P" & iplview & ".1"
            lyout.Text = "P" & iplview & ".2"
            lyout.SetEditStatus(GCB_LAYER_EDIT_STATUS.LAYER_EDIT_NOW)
            lyinn.SetEditStatus(GCB_LAYER_EDIT_STATUS.LAYER_EDIT_NOTEDIT)

            ' On redraw, everything on the ".1" layer is marked and deleted, so the new run does
            ' not stack on the previous output.
            Gf.MarkAll(lyinn.Text)
            If Gf.GCBNumMarked > 0 Then
                Gf.DeleteToBuffer()
            End If
        End If

        ' Maps the unit index to a line width: 0→0.01, 1→0.254, 2→10, 3→254. Indexes 1 and 3 are
        ' 25.4 times indexes 0 and 2. Any other index, such as -1 with nothing selected, leaves
        ' tolval at 0.
        Select Case Me.dropunit.SelectedIndex
            Case 0
                tolval = 0.01
            Case 1
                tolval = 0.254
            Case 2
                tolval = 10
            Case 3
                tolval = 254
        End Select

        ' The generation area runs from the origin to the job panel size px by py.
        actlc.SetRect(0, 0, DLGV_JobInfo.px.Value, DLGV_JobInfo.py.Value)
        actlc.Unit = Me.dropunit.SelectedIndex
        actlc.DistX = Me.txtdistX.Text
        actlc.DistY = Me.txtdistY.Text
        actlc.Leng = Me.txtleng.Text
        actlc.LineWidth = tolval
        ' Output is generated into the ".1" layer, the one cleared on each redraw.
        actlc.RunLayer = lyinn.Text

        actlc.Run(True, True, True, True)
        lyout.SetEditStatus(GCB_LAYER_EDIT_STATUS.LAYER_EDIT_NOW)
        lyinn.SetEditStatus(GCB_LAYER_EDIT_STATUS.LAYER_EDIT_NOW)
        MDL_SetDisplaySize()
    End Sub

    Private Function CheckValuePass() As Boolean
        Return True
    End Function

    Private Sub CollectDialogValue(ByRef dlgdb As Struct_DialogValue_LC)
        dlgdb.Unit = Me.dropunit.SelectedIndex
        dlgdb.DistX = Me.txtdistX.Text
        dlgdb.DistY = Me.txtdistY.Text
        dlgdb.Length = Me.txtleng.Text
        dlgdb.ChkMap = Me.chkmap.Checked
        dlgdb.ChkInn = Me.chkinn.Checked
        dlgdb.ChkOut = Me.chkout.Checked
        dlgdb.ChkMask = Me.chkmask.Checked
        dlgdb.ChkSilk = Me.chksilk.Checked
        dlgdb.ChkSai = Me.chksai.Checked
    End Sub


    Private Sub Frm_SetLC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Releases the temporary view only if one was acquired.
        If iplview > 0 Then
            MDL_RemoveViewPL(iplview)
        End If
    End Sub

    Private Sub Frm_SetLC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)

        _bEng = MDL_IsEngLang()
        SetStringImage()
        SetDialogValue()
        ' The view is acquired before ShowResult, which needs a valid index to locate the layer to
        ' draw on.
        iplview = MDL_GetTempViewPL(True)
        ShowResult()
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_inner_Click(sender As System.Object, e As System.EventArgs) Handles btnsave_inner.Click
        ' DLGV_LC changes only here, so closing without saving keeps the previously stored
        ' settings for the next SetDialogValue.
        If CheckValuePass() = True Then
            CollectDialogValue(DLGV_LC)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub chksai_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chksai.CheckedChanged

    End Sub
End Class
