' Lets the user choose whether the IB items go on side X or side Y, previews the result in a
' temporary view layer, and stores the choice. Load translates labels, shows the saved side and
' its picture, allocates the view layer and builds the preview. Redraw rebuilds the preview from
' the current option. Save writes the side back to DLGV_IB.Side. Closing the form removes the
' temporary view layer.
Imports System.Windows.Forms
Imports WeldeNor
Imports PluginLib

Public Class Frm_SetIB
    
    ''' <summary>
    ''' Index of the temporary view layer. Zero means none is allocated, which blocks redraw and
    ''' cleanup on close.
    ''' </summary>
    Private iplview As Integer
    Private _bEng As Boolean
    ''' <summary>
    ''' True until the first preview builds the data layers and fixed items. Later previews only
    ''' clear and redraw the font group.
    ''' </summary>
    Private bfirstshow As Boolean = True
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub SetStringImage()
        _bEng = GP.bIsEng
        ' Only the English case replaces text, so other languages keep the designer strings.
        If _bEng = True Then
            lblloc.Text = "Position"
            optupdown.Text = "Side X"
            optleftright.Text = "Side Y"
            Me.Text = "Inner Layer Alignment Setup"
        End If
    End Sub
    Private Sub SetDialogValue()
        ' Side 0 selects side X and any other value selects side Y, the same mapping the save
        ' button writes back.
        If DLGV_IB.Side = 0 Then
            optupdown.Checked = True
        Else
            optleftright.Checked = True
        End If
        SetImage()
    End Sub


    Private Sub ShowResult()
        Dim ipls As New EPhysicalLayers
        Dim ipl As EPhysicalLayer
        Dim idl As EDatalayer
        Dim ilgmap As New ELayerGroup
        Dim ilgfont As New ELayerGroup
        Dim itable As Integer

        Dim clsActItem As New ClsAct_PanelItemCreation

        Dim clsCreIB As New ClsAct_CreateIB

        If bfirstshow = True Then
            ' Load has normally allocated the layer already, so this only runs if it is still
            ' zero.
            If iplview = 0 Then iplview = MDL_GetTempViewPL(True)
            ipl = ipls.Item(iplview)
            ipl.Name = "Map"
            MDL_RemoveDataLayersInPLView(ipl)

            itable = MDL_GetFabPanelTable(True)

            ' Each pass inserts after position 0 and then takes layer 1, so "Font", made second,
            ' ends up ahead of "keepout".
            For tmp_i As Integer = 1 To 2
                ipl.AddNewDataLayerAfterNth(0)
                idl = ipl.GetNthDataLayer(1)
                If tmp_i = 1 Then
                    idl.Name = "keepout"
                    idl.TraceColor = GCB_COLOR.RED
                    idl.PadColor = GCB_COLOR.RED
                Else
                    idl.Name = "Font"
                    idl.PadColor = GCB_COLOR.GREEN
                    idl.TraceColor = GCB_COLOR.WHITE
                End If
                idl.SetToolList(GCB_TOOL_LIST_TYPE.HOLE_TOOL, itable, GCB_TOO_FEW_TOOLS_ACTION.CREATE_TOOL)
            Next
            bfirstshow = False
            ' With iplview 3 this gives "P3.1" for the font group and "P3.2" for the map group.
            ilgfont.Text = "P" & iplview & ".1"
            ilgmap.Text = "P" & iplview & ".2"

            'create Box ,Pin,TG,Inn
            MDL_CreateViewPanelBox(ilgmap.Text)
            clsActItem.CreatePin(True, ilgmap.Text, iplview)

            clsActItem.CreateInn(True, True, ilgmap.Text, iplview, "innmap")
            clsActItem.CreateTG(True, ilgmap.Text, iplview, Strings_LayerKind.Map)

            clsActItem.Dispose()
            ilgmap.SetEditStatus(GCB_LAYER_EDIT_STATUS.EDIT)

        Else
            ' On redraw, the previous font output is marked and deleted so the new items don't
            ' pile onto the old ones.
            ilgfont.Text = "P" & iplview & ".1"
            ilgmap.Text = "P" & iplview & ".2"
            ilgmap.SetEditStatus(GCB_LAYER_EDIT_STATUS.EDIT)
            ilgfont.SetEditStatus(GCB_LAYER_EDIT_STATUS.HIDE)
            Gf.MarkAll(ilgfont.Text)
            If Gf.GCBNumMarked > 0 Then
                Gf.DeleteToBuffer()
            End If
        End If
        clsCreIB.RunLayer = ilgfont.Text
        ' This uses the current option, not the saved side.
        clsCreIB.IsUpDownSide = optupdown.Checked
        clsCreIB.Act(True, 2)
        clsCreIB.Dispose()
        ilgmap.SetEditStatus(GCB_LAYER_EDIT_STATUS.EDIT)
        ilgfont.SetEditStatus(GCB_LAYER_EDIT_STATUS.EDIT)
        MDL_SetDisplaySize()
    End Sub
    Private Sub SetImage()
        ' IIf returns Object, so the chosen resource image is assigned late-bound.
        picbox.Image = IIf(optupdown.Checked = True, My.Resources.ibx, My.Resources.iby)
    End Sub

    Private Sub Frm_SetIB_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If iplview > 0 Then
            MDL_RemoveViewPL(iplview)
        End If

    End Sub

    Private Sub Frm_SetIB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        _bEng = MDL_IsEngLang
        SetStringImage()
        SetDialogValue()

        iplview = MDL_GetTempViewPL(True)
        ShowResult()
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_inner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave_inner.Click
        If optupdown.Checked = True Then
            ' The side is only stored here, so Redraw alone never changes the saved value.
            DLGV_IB.Side = 0
        Else
            DLGV_IB.Side = 1
        End If

        ' Setting DialogResult closes a modal dialog, which runs FormClosing and frees the view
        ' layer.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
