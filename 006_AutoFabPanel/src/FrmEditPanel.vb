' Presents a dialog of layer-category check boxes and, on OK, spreads the current panel marking
' onto the chosen layers. Mark_Panel first collects every marked pad that carries an AUTOPANEL
' attribute on the layers of the active group, recording its value, its position and whether its
' aperture is a custom text shape. It then hides all layers and, for each ticked category, calls
' mark_attribute on every matching data layer; that marks the pads and lines there whose AUTOPANEL
' value matches. The check-box states stay readable through the public properties after the dialog
' closes.
Imports System.Windows.Forms
Imports WeldeNor

Public Class FrmEditPanel
    Private Const sTable As String = "AutoFabPanel"

    Private sbtn As String
    Private beng As Boolean
    ''' <summary>
    ''' One collected marker: its AUTOPANEL value, the pad's X and Y, and whether its aperture
    ''' marked it as text. The text flag later widens the pad search in mark_attribute from a small
    ''' window to the whole layer.
    ''' </summary>
    Private Class Struct_AtbInfo
        Public Property satb As String
        Public Property locx As Double
        Public Property locy As Double
        Public Property istext As Boolean
    End Class

    Public WriteOnly Property IsEnglish() As Boolean
        Set(ByVal value As Boolean)
            beng = value
        End Set
    End Property

    ''' <summary>
    ''' Returns sbtn, which the load handler resets to an empty string each time the form loads.
    ''' </summary>
    Public ReadOnly Property getbtn() As String
        Get
            Return sbtn
        End Get
    End Property

    ''' <summary>
    ''' These check-box properties let the caller read the ticked categories once the modal dialog
    ''' has returned.
    ''' </summary>
    Public ReadOnly Property chkdrlvalue() As Boolean
        Get
            Return chkdrl.Checked
        End Get
    End Property

    Public ReadOnly Property chkmapvalue() As Boolean
        Get
            Return chkmap.Checked
        End Get
    End Property

    Public ReadOnly Property chkinnervalue() As Boolean
        Get
            Return chkinner.Checked
        End Get
    End Property
    Public ReadOnly Property chkoutervalue() As Boolean
        Get
            Return chkouter.Checked
        End Get
    End Property
    Public ReadOnly Property chkmaskvalue() As Boolean
        Get
            Return chkmask.Checked
        End Get
    End Property
    Public ReadOnly Property chksilkvalue() As Boolean
        Get
            Return chksilk.Checked
        End Get
    End Property
    Public ReadOnly Property chksaivalue() As Boolean
        Get
            Return chksai.Checked
        End Get
    End Property

    ''' <summary>
    ''' Works in two passes: it gathers markers from the currently marked objects, then replays them
    ''' onto each selected layer category. The flags come straight from the check boxes in
    ''' btnok_Click. If nothing qualifies, it shows a message and returns before any layer
    ''' visibility is changed.
    ''' </summary>
    Private Sub Mark_Panel(ByVal bdrl As Boolean, ByVal bmap As Boolean, ByVal binn As Boolean, ByVal bout As Boolean,
                              ByVal bmask As Boolean, ByVal bsilk As Boolean, ByVal bsai As Boolean)
        Dim ipl As Integer, idl As Integer
        Dim hrlayers As New EHoleRoutLayers
        Dim plys As New EPhysicalLayers
        Dim pl As EPhysicalLayer
        Dim dl As EDatalayer
        Dim padlist As EPadList
        Dim sAttrib As String = ""
        Dim tlys As New EALists
        Dim alist As New EAList
        Dim tmpAtrb As Struct_AtbInfo
        Dim liAtrb As New List(Of Struct_AtbInfo)

        Dim GrpLayers As New ELayerGroup
        ' The group text returned here decides which layers the collection pass reads.
        GrpLayers.Text = MDL_GetMarkedLayers(True, False) '由目前Active Layer Group所判斷
        For idl = 1 To GrpLayers.Count
            dl = GrpLayers(idl)
            ' The tool list of this layer, needed below to look up each pad's aperture by its tool
            ' number.
            alist = tlys(dl.ToolListNum)
            padlist = dl.CreatePadList
            Do While padlist.Next
                ' Only pads that are both marked and carry an AUTOPANEL value become markers;
                ' other pads on the same layers are ignored.
                If padlist.IsMarked Then
                    If padlist.PadHasAttributes Then
                        If padlist.GetPointUserAttribute("AUTOPANEL", sAttrib) Then
                            tmpAtrb = New Struct_AtbInfo
                            tmpAtrb.satb = sAttrib
                            tmpAtrb.locx = padlist.X
                            tmpAtrb.locy = padlist.Y
                            tmpAtrb.istext = False
                            '20220408 10:30 (ver. 17.2.5.3)：使用text製作panel因需要旋轉，故捨棄此方式改為使用線
                            If alist(padlist.PadToolNum).Type = GCB_APER_TYPE.GCAT_CUSTOM Then
                                If UCase(Strings.Left(alist(padlist.PadToolNum).CustomName, 3)) = "=TX" Then '辨識text
                                    tmpAtrb.istext = True
                                End If
                            End If
                            liAtrb.Add(tmpAtrb)
                        End If
                    End If
                End If
            Loop
        Next
        ' Stopping here leaves the layer visibility untouched when there is nothing to replay.
        If liAtrb.Count = 0 Then
            MsgBox(MDL_GetProgramString("msg_editpanel_notpanelobject"), vbInformation, "Message")
            Exit Sub
        End If

        ' Hides every layer before marking. mark_attribute then sets each target layer selectable,
        ' so the target layers are the ones brought out of the invisible state.
        GrpLayers.Text = "all"
        GrpLayers.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCLE_INVISIBLE)

        ''設定board layers(驅動mark下的苗後)滿足mark後面的條件 
        If bdrl = True Then
            ' Hole/rout layers are addressed with ipl 0 and never as text, so every marker uses a
            ' point window here. A name containing two of PNL, INN and TG runs the same marking
            ' twice, which simply marks the same items again.
            For idl = 1 To hrlayers.NLayers
                dl = hrlayers(idl)
                ' InStr returns a 1-based position, or 0 when there is no match, so PNL anywhere
                ' in the name counts.
                If InStr(1, dl.Name, "PNL") Then '其他mark的方式
                    For Each tmpAtrb In liAtrb
                        mark_attribute(0, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, False)
                    Next
                End If
                If InStr(1, dl.Name, "INN") Then '其他mark的方式
                    For Each tmpAtrb In liAtrb
                        mark_attribute(0, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, False)
                    Next
                End If
                If InStr(1, dl.Name, "TG") Then '其他mark的方式
                    For Each tmpAtrb In liAtrb
                        mark_attribute(0, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, False)
                    Next
                End If
            Next
        End If
        ''設定map layers 只允許攻mark下的PNL才mark， 其他都不吃
        If bmap = True Then
            For ipl = 1 To plys.NLayers
                pl = plys(ipl)
                ' Only a physical layer named MAP, in any case, qualifies, and within it only data
                ' layers whose names contain PNL.
                If UCase(pl.Name) = "MAP" Then
                    For idl = 1 To pl.NDataLayers
                        dl = pl.GetNthDataLayer(idl)
                        If InStr(1, dl.Name, "PNL") Then
                            For Each tmpAtrb In liAtrb
                                mark_attribute(ipl, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, tmpAtrb.istext)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ''設定內層layer含pnl的mask(mark下的mark) 
        If binn = True Then
            For ipl = 1 To plys.NLayers
                pl = plys(ipl)
                ' Inner-side rout layers. The outer, mask, silk and plug-hole blocks below repeat
                ' this pattern for the top and bottom sides of their own layer types.
                If pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_ROUT And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_INNER Then
                    For idl = 1 To pl.NDataLayers
                        dl = pl.GetNthDataLayer(idl)
                        If InStr(1, dl.Name, "PNL") Then '其他mark的方式
                            For Each tmpAtrb In liAtrb
                                mark_attribute(ipl, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, tmpAtrb.istext)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ''設定外層layer(mark下的mark) 
        If bout = True Then
            For ipl = 1 To plys.NLayers
                pl = plys(ipl)
                If (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_ROUT And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_TOP) _
                    Or (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_ROUT And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_BOTTOM) Then
                    For idl = 1 To pl.NDataLayers
                        dl = pl.GetNthDataLayer(idl)
                        If InStr(1, dl.Name, "PNL") Then '其他mark的方式
                            For Each tmpAtrb In liAtrb
                                mark_attribute(ipl, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, tmpAtrb.istext)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ''設定外層layer(mark下的solmask) 
        If bmask = True Then
            For ipl = 1 To plys.NLayers
                pl = plys(ipl)
                If (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_SOLDMASK And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_TOP) _
                    Or (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_SOLDMASK And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_BOTTOM) Then

                    For idl = 1 To pl.NDataLayers
                        dl = pl.GetNthDataLayer(idl)
                        If InStr(1, dl.Name, "PNL") Then '其他mark的方式
                            For Each tmpAtrb In liAtrb
                                mark_attribute(ipl, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, tmpAtrb.istext)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ''設定外層layer(mark下的silk) 
        If bsilk = True Then
            For ipl = 1 To plys.NLayers
                pl = plys(ipl)
                If (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_SILKSCREEN And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_TOP) _
                    Or (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_SILKSCREEN And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_BOTTOM) Then

                    For idl = 1 To pl.NDataLayers
                        dl = pl.GetNthDataLayer(idl)
                        If InStr(1, dl.Name, "PNL") Then '其他mark的方式
                            For Each tmpAtrb In liAtrb
                                mark_attribute(ipl, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, tmpAtrb.istext)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ''設定外層layer(mark下的sai) 
        If bsai = True Then
            For ipl = 1 To plys.NLayers
                pl = plys(ipl)
                ' Plug-hole layers on the top or bottom side are the ones chosen by the sai check
                ' box.
                If (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_PLUG_HOLE And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_TOP) _
                    Or (pl.LayerType = GCB_PHYSLAYER_TYPE.GCPHYSTYPE_PLUG_HOLE And pl.Side = GCB_PHYSLAYER_SIDE.GCPHYSSIDE_BOTTOM) Then

                    For idl = 1 To pl.NDataLayers
                        dl = pl.GetNthDataLayer(idl)
                        If InStr(1, dl.Name, "PNL") Then '其他mark的方式
                            For Each tmpAtrb In liAtrb
                                mark_attribute(ipl, idl, tmpAtrb.satb, tmpAtrb.locx, tmpAtrb.locy, tmpAtrb.istext)
                            Next
                        End If
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Marks, on one data layer, every pad and line whose AUTOPANEL attribute equals satb. ipl 0
    ''' selects hole/rout layer idl; otherwise idl counts data layers within physical layer ipl.
    ''' Matching is exact string equality, and items that are already marked stay marked.
    ''' </summary>
    Public Sub mark_attribute(ipl As Long, idl As Long, ByVal satb As String, ByVal locx As Double, ByVal locy As Double, ByVal bistext As Boolean)
        Dim idxattr As Long, attributeCount As Long
        Dim padlist As EPadList
        Dim tlist As ETraceList
        Dim hrlayers As New EHoleRoutLayers
        Dim plys As New EPhysicalLayers
        Dim sAttrib As String = ""
        Dim rectCheck As ERect
        Dim GrpLayers As New ELayerGroup
        Dim dl As EDatalayer
        '20220228 (ver.17.2.5.0)：將ipl,idl寫入grouplayer 來增加alignrotate時，rotate 傳入的物件數
        If ipl = 0 Then
            ' The target layer is reached through a layer group built from its group text.
            GrpLayers.Text = hrlayers.NthLayer(idl).LayerGroupText
        Else
            dl = TryCast(plys.NthLayer(ipl), EPhysicalLayer).GetNthDataLayer(idl)
            GrpLayers.Text = dl.LayerGroupText
        End If
        rectCheck = New ERect
        ' Values starting with layerno, in any case, are always treated as text, so the whole
        ' layer's pads are scanned instead of a window.
        If LCase(Strings.Left(satb, 7)) = "layerno" Then
            bistext = True
        Else
            ' The window half-width is the same physical size in every unit: 0.01 in equals 0.254
            ' mm, 10 mils and 254 microns. For locx 5 and locy 3 in mm, the box runs from 4.746,
            ' 2.746 to 5.254, 3.254. An unlisted unit leaves the rectangle as newly created.
            Select Case GCBUNITS '避開座標點
                Case EUnits.GCBUNIT_INCHES
                    rectCheck.Set(locx - 0.01, locy - 0.01, locx + 0.01, locy + 0.01)
                Case EUnits.GCBUNIT_MM
                    rectCheck.Set(locx - 0.254, locy - 0.254, locx + 0.254, locy + 0.254)
                Case EUnits.GCBUNIT_MILS
                    rectCheck.Set(locx - 10, locy - 10, locx + 10, locy + 10)
                Case EUnits.GCBUNIT_MICRONS
                    rectCheck.Set(locx - 254, locy - 254, locx + 254, locy + 254)
            End Select
        End If
        ' The first member of the group built above is the layer that gets searched and marked.
        dl = GrpLayers(1)
        ' Made selectable so its pads and lines can be marked after Mark_Panel has hidden every
        ' layer.
        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCLE_SELECTABLE
        If bistext = False Then
            ' Text markers are searched across the whole layer; other markers are searched only
            ' inside the window around the recorded point.
            padlist = dl.CreateBoundedPadList(rectCheck, False) '選出pad
        Else
            padlist = dl.CreatePadList
        End If

        Do While padlist.Next
            If padlist.PadHasAttributes Then '取出pad的屬性
                ' Every attribute is checked because a pad may hold several, and any one matching
                ' AUTOPANEL value is enough to mark it.
                attributeCount = padlist.GetPointUserAttributeCount()
                If attributeCount <> 0 Then
                    For idxattr = 1 To attributeCount
                        If padlist.GetPointUserNthAttribute(idxattr, "AUTOPANEL", sAttrib) Then
                            If sAttrib = satb Then '又符合點數
                                padlist.IsMarked = True '符合條件
                            End If
                        End If
                    Next
                End If
            End If
        Loop

        ' Lines are always searched within rectCheck, whether or not the marker is text.
        tlist = dl.CreateBoundedTraceList(rectCheck, False) '選出line 20210102 new add ver 14.2.3.0
        Do While tlist.Next '取出line的屬性
            If tlist.LineHasAttributes Then
                attributeCount = tlist.GetLineUserAttributeCount()
                If attributeCount <> 0 Then
                    For idxattr = 1 To attributeCount
                        If tlist.GetLineUserNthAttribute(idxattr, "AUTOPANEL", sAttrib) Then
                            If sAttrib = satb Then '又符合點數
                                tlist.IsMarked = True '符合條件
                            End If
                        End If
                    Next
                End If
            End If
        Loop

    End Sub

    Private Sub FrmEditPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on each load so that getbtn starts empty.
        sbtn = ""

        Me.Icon = My.Resources.GC_Logo
        btnok.Image = My.Resources.OK

        ' All captions are looked up by key through MDL_GetProgramString, so the form's text
        ' follows the program's string table.
        Me.Text = MDL_GetProgramString("str_editpanellayer")
        lblmain.Text = MDL_GetProgramString("str_pleaseselect") + " " + MDL_GetProgramString("str_runlayer")
        chkdrl.Text = MDL_GetProgramString("dlgsetjob_chkdrl")
        chkmap.Text = MDL_GetProgramString("dlgsetjob_chkmap")
        chkinner.Text = MDL_GetProgramString("dlgsetjob_chkinner")
        chkouter.Text = MDL_GetProgramString("dlgsetjob_chkouter")
        chkmask.Text = MDL_GetProgramString("dlgsetjob_chkmask")
        chksilk.Text = MDL_GetProgramString("dlgsetjob_chksilk")
        chksai.Text = MDL_GetProgramString("dlgsetjob_chksai")

    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click


        ' At least one category must be ticked. Otherwise the form stays open with a warning and
        ' no marking happens.
        If chkdrl.Checked = False And chkmap.Checked = False And chkinner.Checked = False And chkouter.Checked = False And
         chkmask.Checked = False And chksilk.Checked = False And chksai.Checked = False Then

            MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer), vbExclamation, "Message")
            Exit Sub
        End If

        Mark_Panel(chkdrl.Checked, chkmap.Checked, chkinner.Checked, chkouter.Checked, chkmask.Checked, chksilk.Checked, chksai.Checked)
        ' DialogResult is set only after marking finishes, and setting it closes the modal form
        ' with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
