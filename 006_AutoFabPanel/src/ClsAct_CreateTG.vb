' Places up to four target pads (tg1 to tg4) on a layer around the panel edges. Act first prepares
' a tool for the targets and records its number per target in itno: a drill of HoleSize in the
' rack, a donut aperture on map layers, or custom-symbol apertures on inn layers. For positive inn
' layers, Act also measures each symbol's centre offset into dphianX/dphianY on a scratch layer.
' CreateTGAct combines those shared arrays with the dialog, job size, pin and inner-hole settings
' to place the pads and tag them with an AUTOPANEL attribute, and Check2Rotate then turns tagged
' pads lying outside the panel's x range. RunLayer and TGValue must be set before Act, and the
' global GCBUNITS is switched and restored around most measurements.
Imports WeldeNor

Public Class ClsAct_CreateTG
    Implements IDisposable

    ''' <summary>
    ''' Two shared ratios. CreateTGAct passes d03 when _dlg.Formula is 0 and d05 otherwise, and the
    ''' right/down position helpers compare the ratio they receive against d03 to choose their
    ''' formula.
    ''' </summary>
    Private Class TGRatio
        Public Shared d03 As Double = 0.3
        Public Shared d05 As Double = 0.5
    End Class

    ''' <summary>
    ''' Dialog values read throughout: unit, HoleSize, TGPointShape(1..4), CreateSide, DistPanel,
    ''' Formula, and the per-target enable flags read through the default index _dlg(n).
    ''' </summary>
    Private _dlg As Struct_DialogValue_TG
    ''' <summary>
    ''' Layer name. It is assigned to ELayerGroup.Text in Act, CreateTGAct and Check2Rotate to
    ''' select the layer the targets go on.
    ''' </summary>
    Private _slg As String
    Private _ipl As Integer

    ''' <summary>
    ''' The arrays are declared with upper bound itmax, so indices 0..4 exist, but only 1..4 are
    ''' used, one per target.
    ''' </summary>
    Private Const itmax As Integer = 4
    ''' <summary>
    ''' Tool number per target, meaning a drill index in the rack or an aperture number. The drill
    ''' branch treats itno(1) = 0 as "no matching drill yet". Nothing in the class clears these
    ''' arrays, so values persist between Act calls on the same instance.
    ''' </summary>
    Private itno(itmax) As Integer
    ''' <summary>
    ''' Centre offsets of each target shape. They stay 0 unless the positive-inn branch of Act
    ''' measures them, and every position formula adds them.
    ''' </summary>
    Private dphianX(itmax) As Double
    Private dphianY(itmax) As Double

    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property

    Public WriteOnly Property PLno() As Integer
        Set(ByVal value As Integer)
            _ipl = value
        End Set
    End Property

    Public WriteOnly Property TGValue() As Struct_DialogValue_TG
        Set(ByVal value As Struct_DialogValue_TG)
            _dlg = value
        End Set
    End Property

    ''' <summary>
    ''' Builds tools for the targets and then places them. With bforview true, slayertype is
    ''' compared with the literals "drill" and "inn"; otherwise it is matched against
    ''' Strings_LayerKind. Any other layer kind leaves itno as it was before the pads are created.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal slayertype As String)
        Dim tgl As New ELayerGroup
        Dim nntgl As New ELayerGroup
        Dim lyr, nnlyr As EDatalayer
        Dim unall As New EUnassignedLayers
        Dim r As New ERacks
        Dim rk As ERack
        Dim al As New EALists
        Dim ap As EAList
        Dim nn As Integer
        Dim ntlno As Integer
        Dim dnew1 As New EDistance
        Dim dnew8 As New EDistance
        ' The folder is concatenated directly with shape file names, so it must already end with a
        ' path separator.
        Dim spa As String = MDL_GetTGShapeFolder()

        Dim bup As Boolean             'in the up or down of outer layer
        Dim bleft As Boolean           'in the left or right of outer layer

        ' This group is switched to gcbMakeOff later, before the target layer alone is made the
        ' work layer.
        nntgl.Text = "all"
        tgl.Text = _slg
        ' Only the first layer of the group is used. Its tool list number is kept in ntlno so the
        ' scratch layer in the inn branch can share the same tool list.
        lyr = tgl(1)
        ntlno = lyr.ToolListNum
        ' The dialog unit is set before HoleSize and the distance values are applied, so they are
        ' read in that unit.
        WeldeNor.Globals.GCBUNITS = _dlg.unit

        If bforview = True Then
            ap = al(lyr.ToolListNum)
            ' Preview on a drill layer appends one round aperture of HoleSize, and all four
            ' targets share it. For example, with NApers at 5, AddAper(5) adds aperture 6 and
            ' every itno becomes 6.
            If slayertype = "drill" Then                '增加鑽孔層的一個孔徑! TEG or INN 不需要增加
                '增加孔徑
                ap.AddAper(ap.NApers)

                'h
                ap(ap.NApers).SetNoncustom(GCB_APER_TYPE.gcbApertureTypeRound, _dlg.HoleSize, _dlg.HoleSize)
                For no As Integer = 1 To itmax
                    itno(no) = ap.NApers
                Next
            ElseIf slayertype = "inn" Then
                ' On failure, Act shows a message and returns before any pad is created or any
                ' layer state is changed.
                If SetCap_TG(ap) = False Then
                    MsgBox("在靶孔形狀路徑「" & MDL_GetTGShapeFolder() & "」裡找不任何形靶孔形狀 !", MsgBoxStyle.Exclamation, "Message")
                    Return
                End If
            End If
        Else
            Select Case slayertype
                ' First pass: an existing drill whose diameter equals HoleSize exactly (Double
                ' equality) is reused for all four targets, and the first match wins.
                Case Strings_LayerKind.Drill                                                        '為drill, 首先還是要將孔數處理再看
                    dnew1.Value = _dlg.HoleSize    'h
                    dnew8.Value = _dlg.HoleSize
                    rk = r(lyr.ToolListNum)
                    If rk.NDrills > 0 Then
                        For j As Integer = 1 To rk.NDrills        'h
                            If rk(j).Diam.Value = _dlg.HoleSize Then
                                For no As Integer = 1 To itmax
                                    itno(no) = j
                                Next
                                Exit For                            '已有此孔徑,退出迴圈
                            End If
                        Next
                    End If

                    ' Second pass, run only when no equal drill was found: the new drill is
                    ' inserted in front of the first larger diameter, so the rack stays in
                    ' ascending order. The scan starts at index 2 when drill 1 has Spindle 1, so
                    ' that first drill keeps its place.
                    If itno(1) = 0 And rk.NDrills > 0 Then
                        If rk(1).Spindle = 1 Then       'h 若有ATC,比對Tool順序後加入
                            nn = 2
                        Else
                            nn = 1
                        End If
                        ' If the rack holds a single drill whose Spindle is 1, nn is 2 and this
                        ' pass is skipped, leaving the append below to add the drill.
                        If nn <= rk.NDrills Then
                            For j As Integer = nn To rk.NDrills
                                If rk(j).Diam.Value > _dlg.HoleSize Then
                                    ' AddDrill(j - 1) makes the new drill index j. For example,
                                    ' with diameters 0.8, 1.0 and 2.0 and a HoleSize of 1.5, j = 3
                                    ' matches, the new 1.5 drill becomes index 3, and 2.0 moves to
                                    ' index 4.
                                    rk.AddDrill(j - 1)                         'h
                                    rk(j).Diam = dnew1
                                    rk(j).IsPlated = False
                                    rk(j).Spindle = 18  'h
                                    rk(j).Feed = dnew8
                                    For no As Integer = 1 To itmax
                                        itno(no) = j
                                    Next
                                    Exit For                                    '已加入此孔徑,退出迴圈
                                End If
                            Next
                        End If
                    End If

                    ' Third pass: the rack is empty or no larger diameter exists, so the drill is
                    ' appended and becomes the last index.
                    If itno(1) = 0 Then
                        rk.AddDrill(rk.NDrills)                             'h   在最後增加一個drill ,then = slg
                        rk(rk.NDrills).Diam = dnew1
                        rk(rk.NDrills).IsPlated = False
                        rk(rk.NDrills).Spindle = 18        'h
                        rk(rk.NDrills).Feed = dnew8
                        For no As Integer = 1 To itmax
                            itno(no) = rk.NDrills
                        Next
                    End If

                    'h reorder Tool properties again
                    For j As Integer = 1 To rk.NDrills
                        ' TCodes are renumbered 1..NDrills after any insertion so tool codes
                        ' follow rack order again.
                        rk(j).TCode = j
                    Next

                Case Strings_LayerKind.Map                                              '增加 map和inn层的一個孔徑
                    ap = al(lyr.ToolListNum)
                    ap.AddAper(ap.NApers)
                    'h
                    ap(ap.NApers).SetNoncustom(GCB_APER_TYPE.gcbApertureTypeDonut, _dlg.HoleSize, _dlg.HoleSize * 0.8)
                    For no As Integer = 1 To itmax
                        itno(no) = ap.NApers
                    Next

                Case Strings_LayerKind.Inn                                              '因為inn 可存在各種不同形狀,所以不更動原來的形狀
                    ap = al(lyr.ToolListNum)
                    'h
                    If lyr.Polarity = GCB_LAYER_POLARITY.gcbPositivePolarity Then
                        nntgl.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbMakeOff)
                        unall.AddNewUnassignedLayer(0)
                        nnlyr = unall(1)
                        nnlyr.SetToolList(GCB_TOOL_LIST_TYPE.gcbOwnToolList, ntlno, GCB_TOO_FEW_TOOLS_ACTION.gcbToolListTooFewToolsCreateMissingTools)
                        nnlyr.EditStatus = GCB_LAYER_EDIT_STATUS.gcbMakeWork
                        lyr = tgl(1)
                        For i As Integer = 1 To itmax
                            ' Units are forced to 2 while the symbol is placed at the origin and
                            ' its extents are read. They are set back to the dialog unit before
                            ' the pad coordinates are compared.
                            WeldeNor.Globals.GCBUNITS = 2
                            ap.AddAper(ap.NApers)
                            ap(ap.NApers).SetCustom(GCB_APER_TYPE.gcbApertureTypeCustomSymbol, spa & _dlg.TGPointShape(i))   '先增加一個custom的
                            nnlyr.PadAperNum = ap.NApers
                            nnlyr.CreatePad(New EDistance(0), New EDistance(0), Orient0)
                            ' The pad sits at (0,0), so the extents show where the symbol's
                            ' geometry lies relative to its insertion point.
                            Dim rc As ERect = nnlyr.GetLayerExtents                                           '取得Pad的限制值=shape大小
                            ap.AddAper(ap.NApers)
                            ' A rectangle 100 larger in width and height than the measured extents
                            ' is appended after the custom symbol. Because itno(i) takes the last
                            ' aperture number, the target uses this rectangle and not the symbol.
                            ap(ap.NApers).SetNoncustom(GCB_APER_TYPE.gcbApertureTypeRectangular, _
                                                       rc.xMax - rc.xMin + 100, rc.yMax - rc.yMin + 100)      '增加一個Rect
                            WeldeNor.Globals.GCBUNITS = _dlg.unit
                            Dim ilst As EPadList = nnlyr.CreatePadList
                            While ilst.Next = True
                                ' The offset is the extents centre minus the pad position. For
                                ' example, extents from x = -50 to 150 have centre 50, so with the
                                ' pad at 0, dphianX is 50. CreateTGAct later adds this offset to
                                ' the target's coordinate.
                                If ilst.X = rc.xMin + (rc.xMax - rc.xMin) / 2 Then
                                    dphianX(i) = 0                                                  'shape的所在中間點
                                Else
                                    dphianX(i) = rc.xMin + (rc.xMax - rc.xMin) / 2 - ilst.X
                                End If
                                If ilst.Y = rc.yMin + (rc.yMax - rc.yMin) / 2 Then
                                    dphianY(i) = 0                                                  'custom的所在中間點
                                Else
                                    dphianY(i) = rc.yMin + (rc.yMax - rc.yMin) / 2 - ilst.Y
                                End If
                            End While
                            Gf.MarkAll()
                            If Gf.GCBNumMarked <> 0 Then Gf.DeleteToBuffer()

                            itno(i) = ap.NApers                                                     '增加完成要知道加入的numer
                        Next
                        ' The scratch layer is unloaded only after all four shapes are measured,
                        ' and lyr is fetched again from the target group.
                        nnlyr.Unload(True)
                        lyr = tgl(1)

                    Else
                        ' Non-positive layers skip measuring, so their offsets stay 0. A missing
                        ' shape file only raises a message in English or Chinese, depending on
                        ' MDL_IsEngLang, and itno(i) keeps whatever value it held before.
                        For i As Integer = 1 To itmax
                            Dim si As New IO.FileInfo(spa & _dlg.TGPointShape(i))
                            'h
                            If si.Exists Then
                                ap.AddAper(ap.NApers)
                                ap(ap.NApers).SetCustom(GCB_APER_TYPE.gcbApertureTypeCustomSymbol, si.FullName)
                                itno(i) = ap.NApers
                            Else
                                If MDL_IsEngLang() Then
                                    MsgBox("Can't Found the Target Shape File - " & si.Name & " !", MsgBoxStyle.Exclamation, "Message")
                                Else
                                    MsgBox("找不到所需要的靶孔形狀檔案 !" & vbLf & si.Name & vbLf & "程式將使用其他形狀代替 !", MsgBoxStyle.Exclamation, "訊息")
                                End If
                            End If
                        Next
                    End If
            End Select
        End If
        ' The dialog unit is reapplied because the inn branch may have left GCBUNITS at 2.
        WeldeNor.Globals.GCBUNITS = _dlg.unit


        'At last Create TG process
        '本函式必須保留hatch的TG處理,但還需要增加tar.cap的需求,若tar.cap不存在就要處理掉
        If bforview = False Then
            ' Only the real run switches the other layers off; a preview leaves their edit status
            ' alone.
            nntgl.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbMakeOff)
        End If
        lyr.EditStatus = GCB_LAYER_EDIT_STATUS.gcbMakeWork
        CreateTGAct(bforview)
        ' Rotation is applied only when left/right-side targets were created (CreateSide 1 or 2).
        ' Layer types spelled "drill" or "map" are excluded.
        If _dlg.CreateSide = 1 Or _dlg.CreateSide = 2 Then
            If slayertype <> "drill" And slayertype <> "map" Then
                Check2Rotate(_slg, bforview)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one custom aperture per target and stores its number in itno(i). The shape path is
    ''' resolved in order: the requested file, then tar.cap in the shape folder, then the last file
    ''' returned by GetFiles, because the loop overwrites ss on each file. Only an empty folder
    ''' makes ss empty and returns False.
    ''' </summary>
    Private Function SetCap_TG(ByRef al As EAList) As Boolean
        Dim ss, spa As String
        spa = MDL_GetTGShapeFolder()
        Dim spath As New IO.DirectoryInfo(spa)
        'h
        For i As Integer = 1 To itmax
            al.AddAper(al.NApers)
            ss = spa & _dlg.TGPointShape(i)
            If Not System.IO.File.Exists(ss) Then
                MsgBox("找不到所需要的形狀檔 ! " & vbLf & "目標路徑：" & spa & vbLf & "形狀檔案：" & _dlg.TGPointShape(i), MsgBoxStyle.Exclamation, "Message")
                If System.IO.File.Exists(spa & "tar.cap") Then
                    ss = spa & "tar.cap"
                Else
                    ss = ""
                    Dim aryFi As System.IO.FileInfo() = spath.GetFiles()
                    Dim fi As System.IO.FileInfo
                    For Each fi In aryFi
                        ss = fi.FullName
                    Next
                End If
            End If
            If ss = "" Then
                Return False
            End If
            al(al.NApers).SetCustom(GCB_APER_TYPE.gcbApertureTypeCustomSymbol, ss)
            itno(i) = al.NApers
        Next
        Return True
    End Function

    ''' <summary>
    ''' Places each enabled target. CreateSide 0 uses the top/bottom sides, 1 uses the left/right
    ''' sides, and 2 uses both. Targets 1 and 2 go beyond the panel size (py or px plus DistPanel),
    ''' and targets 3 and 4 go to minus DistPanel. For example, with py = 500 and DistPanel = 10,
    ''' targets 1 and 2 get y = 510 and targets 3 and 4 get y = -10 before offsets are added. The
    ''' ratio decides whether targets 2 and 4 follow the pin and hole layout or sit at the side's
    ''' midpoint.
    ''' </summary>
    Private Sub CreateTGAct(ByVal bforview As Boolean)     'only for external layer
        Dim lg As New ELayerGroup
        Dim cdis As New EDistance
        Dim unit As Integer, ratio As Double
        lg.Text = _slg
        Dim lyr As EDatalayer = lg(1)

        unit = WeldeNor.Globals.GCBUNITS


        If _dlg.Formula = 0 Then
            ratio = TGRatio.d03
        Else
            ratio = TGRatio.d05
        End If

        Dim ncnt As Integer, x, y, ddistinn As Double
        lyr.EditStatus = GCB_LAYER_EDIT_STATUS.gcbMakeWork

        If _dlg.CreateSide = 0 Or _dlg.CreateSide = 2 Then
            '建立靶孔資料
            ddistinn = GetInnHoleDist(True)                                    'get 內層孔到孔的距離
            '建立 ratio = 0.3 資料
            If _dlg(1) = True Then                                           'tg1 == 左下
                lyr.PadAperNum = itno(1)
                x = GetUpDownSide_LeftPoint(ddistinn, 1)
                y = DLGV_JobInfo.py.Value + _dlg.DistPanel + dphianY(1)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)
            End If
            If _dlg(3) = True Then                                           'tg3 == 左上
                lyr.PadAperNum = itno(3)
                x = GetUpDownSide_LeftPoint(ddistinn, 3)
                y = -_dlg.DistPanel + dphianY(3)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)
            End If


            '建立 ratio = 0.5 資料
            If _dlg(4) = True Then                                           'tg4 == 右上
                lyr.PadAperNum = itno(4)
                x = GetUpDownSide_RightPoint(ratio, ddistinn, 4)
                y = -_dlg.DistPanel + dphianY(4)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)

            End If
            If _dlg(2) = True Then                                           'tg2 == 右下
                lyr.PadAperNum = itno(2)
                x = GetUpDownSide_RightPoint(ratio, ddistinn, 2)
                y = DLGV_JobInfo.py.Value + _dlg.DistPanel + dphianY(2)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)

            End If
        End If
        If _dlg.CreateSide = 1 Or _dlg.CreateSide = 2 Then
            '建立靶孔資料
            ddistinn = GetInnHoleDist(False)                                    'get 內層孔到孔的距離
            '建立 ratio = 0.3 資料
            If _dlg(1) = True Then                                           'tg1 == 左下
                lyr.PadAperNum = itno(1)
                x = DLGV_JobInfo.px.Value + _dlg.DistPanel + dphianX(1)
                ' On the left/right sides, targets 1 and 3 use the upper helper and targets 2 and
                ' 4 the lower one, mirroring how the top/bottom sides pair them with the left and
                ' right helpers.
                y = GetLeftRightSide_UpPoint(ddistinn, 1)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)
            End If
            If _dlg(3) = True Then                                           'tg3 == 左上
                lyr.PadAperNum = itno(3)
                x = -_dlg.DistPanel + dphianX(3)
                y = GetLeftRightSide_UpPoint(ddistinn, 3)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)
            End If


            '建立 ratio = 0.5 資料
            If _dlg(4) = True Then                                           'tg4 == 右上
                lyr.PadAperNum = itno(4)
                x = -_dlg.DistPanel + dphianX(4)
                y = GetLeftRightSide_DownPoint(ratio, ddistinn, 4)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)
            End If
            If _dlg(2) = True Then                                           'tg2 == 右下
                lyr.PadAperNum = itno(2)
                x = DLGV_JobInfo.px.Value + _dlg.DistPanel + dphianX(2)
                y = GetLeftRightSide_DownPoint(ratio, ddistinn, 2)
                lyr.CreatePad(New EDistance(x), New EDistance(y), Orient0)
            End If
        End If

        '增加TG上的Attribute 記憶其是TG
        ncnt = 0
        Dim ilpp As EPadList = lyr.CreatePadList
        While ilpp.Next()
            If ilpp.IsMarked() = True Then
                If ilpp.PadHasAttributes() = False Then
                    ncnt += 1
                    ilpp.AddPointAttributes()
                    ilpp.SetPointUserAttribute("AUTOPANEL", "TG" & ncnt)
                End If
                ilpp.IsMarked() = False
            End If
        End While
    End Sub

    ''' <summary>
    ''' Returns the inner-hole spacing along one axis. In mode 0 it is the panel size divided by
    ''' count + 1; for example, px = 600 with xCount = 5 gives 100. In any other mode it is the
    ''' fixed xDist or yDist. The value is written to an EDistance while GCBUNITS holds
    ''' DLGV_InnHoleInn.unit, and it is read back after the caller's unit is restored.
    ''' </summary>
    Private Function GetInnHoleDist(ByVal bXside As Boolean) As Double
        Dim ndropij As Integer, ddw As Integer, dval As Double
        Dim ddis As New EDistance
        ddw = WeldeNor.Globals.GCBUNITS
        WeldeNor.Globals.GCBUNITS = DLGV_InnHoleInn.unit
        If bXside = True Then
            If DLGV_InnHoleInn.mode = 0 Then
                If DLGV_InnHoleInn.xCount Mod 2 = 0 Then
                    ndropij = DLGV_InnHoleInn.xCount / 2
                Else
                    ndropij = (DLGV_InnHoleInn.xCount - 1) / 2
                End If
                dval = (DLGV_JobInfo.px.Value - 0) / (DLGV_InnHoleInn.xCount + 1)
            Else
                ndropij = (DLGV_JobInfo.px.Value - 0) / DLGV_InnHoleInn.xDist
                If ndropij Mod 2 <> 0 Then
                    ndropij = ndropij - 1
                End If
                dval = DLGV_InnHoleInn.xDist
            End If
            ddis.Value = dval
        Else
            If DLGV_InnHoleInn.mode = 0 Then
                If DLGV_InnHoleInn.yCount Mod 2 = 0 Then
                    ndropij = DLGV_InnHoleInn.yCount / 2
                Else
                    ndropij = (DLGV_InnHoleInn.yCount - 1) / 2
                End If
                dval = (DLGV_JobInfo.py.Value - 0) / (DLGV_InnHoleInn.yCount + 1)
            Else
                ndropij = (DLGV_JobInfo.py.Value - 0) / DLGV_InnHoleInn.yDist
                If ndropij Mod 2 <> 0 Then
                    ndropij = ndropij - 1
                End If
                dval = DLGV_InnHoleInn.yDist
            End If
            ddis.Value = dval
        End If
        WeldeNor.Globals.GCBUNITS = ddw

        Return ddis.Value
    End Function

    ''' <summary>
    ''' The x value is the midpoint between the end of the pin band and the first inner-hole
    ''' spacing. For example, with count 2, CountLeftDown 1 and DistPin 20, the band is 60; with
    ''' ddistinn 100, x = 60 + (100 - 60) / 2 = 80, plus the shape offset. Without up/down pins, the
    ''' band is 0 and x = ddistinn / 2.
    ''' </summary>
    Private Function GetUpDownSide_LeftPoint(ByVal ddistinn As Double, ByVal itgno As Integer) As Double
        'return the Left side of point
        Dim distpP As New EDistance
        Dim ddw As Integer = WeldeNor.Globals.GCBUNITS
        WeldeNor.Globals.GCBUNITS = DLGV_PinMain.unit
        Dim x, dd As Double
        If DLGV_PinMain.bupdown = True Then
            dd = (DLGV_PinMain.count + DLGV_PinMain.CountLeftDown) * DLGV_PinMain.DistPin
            dd = 0 + dd
        Else
            dd = 0
        End If
        ' The band is written under the pin unit and read back after the caller's unit is
        ' restored, the same unit pattern GetInnHoleDist uses.
        distpP.Value = dd
        WeldeNor.Globals.GCBUNITS = ddw
        dd = distpP.Value
        x = (0 + ddistinn - dd) / 2
        x = dd + x + dphianX(itgno)

        Return x
    End Function
    ''' <summary>
    ''' Mirror of the left point, measured from px. For example, with ratio d03, px = 600, a band of
    ''' 60 and ddistinn 100: dd = 540 and ddpx = 500, so x = 540 - 20 = 520. For any other ratio,
    ''' the target is centred at px / 2.
    ''' </summary>
    Private Function GetUpDownSide_RightPoint(ByVal dratio As Double, ByVal ddistinn As Double, ByVal itgno As Integer) As Double
        Dim ddw As Integer
        Dim x, dd, ddpx As Double
        Dim distpP As New EDistance
        ddw = WeldeNor.Globals.GCBUNITS
        If dratio = TGRatio.d03 Then
            WeldeNor.Globals.GCBUNITS = DLGV_PinMain.unit
            If DLGV_PinMain.bupdown = True Then
                dd = (DLGV_PinMain.count + DLGV_PinMain.CountLeftDown) * DLGV_PinMain.DistPin
                dd = DLGV_JobInfo.px.Value - dd
            Else
                dd = DLGV_JobInfo.px.Value
            End If
            distpP.Value = dd
            WeldeNor.Globals.GCBUNITS = ddw
            dd = distpP.Value
            ddpx = DLGV_JobInfo.px.Value - ddistinn
            x = (dd - ddpx) / 2

            x = dd - x + dphianX(itgno)
        Else
            x = (0 + DLGV_JobInfo.px.Value) / 2 + dphianX(itgno)
        End If


        Return x
    End Function
    ''' <summary>
    ''' Same midpoint rule along y, taken from py and using bleftright. For example, with py = 500,
    ''' a band of 60 and ddistinn 100: dd = 440 and ddpy = 400, so y = 420 plus the shape offset.
    ''' </summary>
    Private Function GetLeftRightSide_UpPoint(ByVal ddistinn As Double, ByVal itgno As Integer)
        'return the Left side of point
        Dim distpP As New EDistance
        Dim ddw As Integer = WeldeNor.Globals.GCBUNITS
        WeldeNor.Globals.GCBUNITS = DLGV_PinMain.unit
        Dim y, dd As Double
        If DLGV_PinMain.bleftright = True Then
            dd = (DLGV_PinMain.count + DLGV_PinMain.CountLeftDown) * DLGV_PinMain.DistPin
            dd = DLGV_JobInfo.py.Value - dd
        Else
            dd = DLGV_JobInfo.py.Value
        End If
        distpP.Value = dd
        WeldeNor.Globals.GCBUNITS = ddw
        dd = distpP.Value
        Dim ddpy As Double = DLGV_JobInfo.py.Value - ddistinn
        y = (dd - ddpy) / 2
        y = dd - y + dphianY(itgno)

        Return y
    End Function
    ''' <summary>
    ''' With ratio d03, this works like the left point but along y: the midpoint between the pin
    ''' band measured from 0 and ddistinn. Any other ratio centres the target at py / 2.
    ''' </summary>
    Private Function GetLeftRightSide_DownPoint(ByVal dratio As Double, ByVal ddistinn As Double, ByVal itgno As Integer)
        Dim ddw As Integer
        Dim y, dd As Double
        Dim distpP As New EDistance
        ddw = WeldeNor.Globals.GCBUNITS
        If dratio = TGRatio.d03 Then
            WeldeNor.Globals.GCBUNITS = DLGV_PinMain.unit
            If DLGV_PinMain.bleftright = True Then
                dd = (DLGV_PinMain.count + DLGV_PinMain.CountLeftDown) * DLGV_PinMain.DistPin
                dd = 0 + dd
            Else
                dd = 0
            End If
            distpP.Value = dd
            WeldeNor.Globals.GCBUNITS = ddw
            dd = distpP.Value
            y = (0 + ddistinn - dd) / 2
            y = dd + y + dphianY(itgno)
        Else
            y = (0 + DLGV_JobInfo.py.Value) / 2 + dphianY(itgno)
        End If


        Return y
    End Function

    ''' <summary>
    ''' Turns pads whose X lies outside 0..px by -90 degrees on the low side and +90 degrees on the
    ''' high side. Each pad is marked just for its rotate call. GCBUNITS is held at 2 for the whole
    ''' scan and restored at the end.
    ''' </summary>
    Public Sub Check2Rotate(ByVal slayer As String, ByVal bviewonly As Boolean)
        Dim nVal As EPadList
        Dim iso As New ELayerGroup
        Dim lyr As EDatalayer
        Dim vals As String = ""
        Dim rct As ERect
        Dim i, j, jm As Integer
        Dim ddw As Integer = WeldeNor.Globals.GCBUNITS
        WeldeNor.Globals.GCBUNITS = 2
        Dim ldx, ldy, ldxx As Double
        ' Sentinel value. If GetHolePoint leaves it in ldx or ldy, no rotation centre was found
        ' and the pad is skipped.
        Dim ldinfx As Double = -999999

        iso.Text = slayer
        lyr = iso(1)

        ' Preview rotates every outside pad about its own position, without checking tags or
        ' shape.
        If bviewonly = True Then
            nVal = lyr.CreatePadList
            While nVal.Next()
                If nVal.X < 0 Or nVal.X > DLGV_JobInfo.px.Value Then
                    nVal.IsMarked = True
                    If nVal.X < 0 Then
                        Gf.Rotate(nVal.X, nVal.Y, -90, True)
                    Else
                        Gf.Rotate(nVal.X, nVal.Y, 90, True)
                    End If
                    nVal.IsMarked = False
                End If
            End While
        Else
            nVal = lyr.CreatePadList
            While nVal.Next()
                If nVal.PadHasAttributes() = True Then
                    jm = nVal.GetPointUserAttributeCount
                    If jm <> 0 Then
                        For j = 1 To jm
                            If nVal.GetPointUserNthAttribute(j, "AUTOPANEL", vals) = True Then          '取得PAD的屬性
                                If UCase(Microsoft.VisualBasic.Left(vals, 2)) = "TG" Then
                                    rct = nVal.GetPadExtents                                            '取得PAD的EXTENTS值
                                    ' Format rounds the width and height to five decimals before
                                    ' they go back into Double, so near-equal sizes such as
                                    ' 2.000001 and 2.000004 both become 2 and count as square.
                                    ' Square pads are not rotated.
                                    Dim ldx1 As Double = Format(rct.xMax - rct.xMin, "0.00000")
                                    Dim ldy1 As Double = Format(rct.yMax - rct.yMin, "0.00000")
                                    If ((nVal.X < 0 Or nVal.X > DLGV_JobInfo.px.Value)) AndAlso ldx1 <> ldy1 Then
                                        ldx = ldinfx : ldy = ldinfx
                                        ' The rotation centre comes from a tagged pad on the TG or
                                        ' INN hole/rout layer inside this pad's extents, not from
                                        ' the pad itself.
                                        GetHolePoint(rct, ldx, ldy)
                                        If (ldx <> ldinfx And ldy <> ldinfx) Then
                                            nVal.IsMarked = True
                                            If nVal.X < 0 Then
                                                Gf.Rotate(ldx, ldy, -90, True)
                                            Else
                                                Gf.Rotate(ldx, ldy, 90, True)
                                            End If
                                            nVal.IsMarked = False
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End While
        End If

        WeldeNor.Globals.GCBUNITS = ddw
    End Sub

    ''' <summary>
    ''' Scans hole/rout layers named TG or INN (case-insensitive) for pads inside rct. It writes the
    ''' position of the first pad whose AUTOPANEL value starts with "TG" and returns at once. If
    ''' none matches, dx and dy keep the caller's values.
    ''' </summary>
    Private Sub GetHolePoint(ByRef rct As ERect, ByRef dx As Double, ByRef dy As Double)
        Dim vals As String = ""
        Dim hrl As New EHoleRoutLayers
        Dim lyr As EDatalayer
        Dim nVal As EPadList
        Dim jm, j, i As Integer

        For i = 1 To hrl.NLayers
            lyr = hrl(i)
            If UCase(lyr.Name) = "TG" Or UCase(lyr.Name) = "INN" Then
                nVal = lyr.CreateBoundedPadList(rct, False)
                While nVal.Next()
                    If nVal.PadHasAttributes() = True Then
                        jm = nVal.GetPointUserAttributeCount
                        If jm <> 0 Then
                            For j = 1 To jm
                                If nVal.GetPointUserNthAttribute(j, "AUTOPANEL", vals) = True Then          '取得PAD的屬性
                                    If UCase(Microsoft.VisualBasic.Left(vals, 2)) = "TG" Then
                                        dx = nVal.X
                                        dy = nVal.Y
                                        Return
                                    End If
                                End If
                            Next
                        End If
                    End If
                End While
            End If
        Next
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by Dispose(Boolean), which holds no resources to release.
    ''' </summary>
    Private disposedValue As Boolean ' 偵測多餘的呼叫

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' 由 Visual Basic 新增此程式碼以正確實作可處置的模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 請勿變更此程式碼。請將清除程式碼放入上方的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
