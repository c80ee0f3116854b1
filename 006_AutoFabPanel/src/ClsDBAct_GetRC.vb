' Copies saved panel settings from OleDb database tables into the program's global DLGV_
' structures, one table per settings group. Apart from GetRecord_JobInfo, each loader builds its
' query by joining a table prefix, a fixed table name and an optional condition. It reads only the
' first row and assigns its columns to the matching structure. When no row exists, some loaders
' reset selected fields to defaults and others leave the previous values in place.
' GetManualItemsRecord runs a fixed set of these loaders against the scurrent_ tables. All methods
' share the caller's connection, which must already be open, and their results reach callers
' through the globals, plus a Boolean from GetRecord_JobInfo.
Imports System.Data.OleDb
''' <summary>
''' Has no fields. Every instance writes the same global structures, so whichever load runs last
''' decides the values other code sees.
''' </summary>
Public Class ClsDBAct_GetRC

    Public Sub New()
    End Sub


    ''' <summary>
    ''' Loads the location-based manual items from the scurrent_ tables with no condition, so each
    ''' item takes the first row of its table. The calls are independent of each other, and each one
    ''' applies its own no-row rule. For example, a missing Mcuarea row only zeroes CUnit, while a
    ''' missing Mcustompad3 row rebuilds pad 3 from scratch.
    ''' </summary>
    Public Sub GetManualItemsRecord(ByRef dbcn As OleDb.OleDbConnection)
        ' An empty condition gives a bare query such as "select * from scurrent_MLineWidth", with
        ' no filtering at all.
        Call GetRecord_LWGap(dbcn, "scurrent_", "")
        Call GetRecord_LayerRatio(dbcn, "scurrent_", "")
        Call GetRecord_CuArea(dbcn, "scurrent_", "")
        Call GetRecord_Font2(dbcn, "scurrent_", "")
        Call GetRecord_LayerNo(dbcn, "scurrent_", "")
        Call GetRecord_CutHole(dbcn, "scurrent_", "")
        Call GetRecord_Process(dbcn, "scurrent_", "")
        Call GetRecord_CheckLine(dbcn, "scurrent_", "")
        Call GetRecord_MaskColor(dbcn, "scurrent_", "")
        Call GetRecord_SilkColor(dbcn, "scurrent_", "")
        ' Custom pads are numbered 1 to 5, and each number selects its own table
        ' (Mcustompad1..Mcustompad5) and its own DLGV_CTPad slot, so DLGV_CTPad must accept
        ' indexes 1 through 5.
        Call GetRecord_CustomPad(dbcn, "scurrent_", "", 1)
        Call GetRecord_CustomPad(dbcn, "scurrent_", "", 2)
        Call GetRecord_CustomPad(dbcn, "scurrent_", "", 3)
        Call GetRecord_CustomPad(dbcn, "scurrent_", "", 4)
        Call GetRecord_CustomPad(dbcn, "scurrent_", "", 5)
    End Sub

    ''' <summary>
    ''' Returns False when no actionvalue row has this actionname, and in that case DLGV_JobInfo and
    ''' the global unit are left unchanged. Otherwise it fills the job header from the first
    ''' matching row and returns True. Unlike the other loaders, it passes its filter as a parameter
    ''' instead of concatenating it into the SQL.
    ''' </summary>
    Public Function GetRecord_JobInfo(ByRef dbcn As OleDb.OleDbConnection, ByVal sjobname As String) As Boolean
        Using dbcmd1 As New OleDb.OleDbCommand()
            dbcmd1.Connection = dbcn
            ' OleDb matches "?" placeholders by position, not by name, so the parameter added next
            ' fills this one slot whatever name it carries.
            dbcmd1.CommandText = "select * from actionvalue where actionname=?"
            ' A Nothing job name becomes an empty string, so the parameter always holds a string
            ' value; an empty name matches only rows whose actionname is empty.
            dbcmd1.Parameters.AddWithValue("@actionname", If(sjobname, ""))
            Using dbdr As OleDb.OleDbDataReader = dbcmd1.ExecuteReader()
                ' Returning from inside both Using blocks still disposes the reader and the
                ' command before control leaves the method.
                If dbdr.Read = False Then
                    Return False
                End If
                DLGV_JobInfo.ono = dbdr("oname")
                DLGV_JobInfo.signalcount = dbdr("layernum")
                DLGV_JobInfo.unit = dbdr("iunit")
                ' Publishes the job's unit to a program-wide global right after it is read. Later
                ' code that reads GCBUNITS sees this job's unit only after a successful call.
                WeldeNor.Globals.GCBUNITS = DLGV_JobInfo.unit
                ' Panel, bed and margin sizes are written through a Value member, whereas the run
                ' flags below are assigned directly.
                DLGV_JobInfo.px.Value = dbdr("panelx")
                DLGV_JobInfo.py.Value = dbdr("panely")
                DLGV_JobInfo.bedx.Value = dbdr("bedx")
                DLGV_JobInfo.bedy.Value = dbdr("bedy")
                DLGV_JobInfo.pwleft.Value = dbdr("plw")
                DLGV_JobInfo.pwright.Value = dbdr("prw")
                DLGV_JobInfo.pwdown.Value = dbdr("pdw")
                DLGV_JobInfo.pwup.Value = dbdr("puw")
                DLGV_JobInfo.chkdrill = dbdr("rundrill")
                DLGV_JobInfo.chkmap = dbdr("runmap")
                DLGV_JobInfo.chkinn = dbdr("runinn")
                DLGV_JobInfo.chkout = dbdr("runout")
                DLGV_JobInfo.chkmask = dbdr("runmask")
                DLGV_JobInfo.chksilk = dbdr("runsilk")
                DLGV_JobInfo.chksai = dbdr("runsai")
            End Using
        End Using
        ' Reached only after a row was read and every field assigned. A missing column or a failed
        ' conversion throws before this point, so the method does not return False for that case.
        Return True
    End Function

    ''' <summary>
    ''' Fills DLGV_RunItem from the first row of the runitem table. Every flag goes through
    ''' TrueValue. The inner-hole, TG and Mao flags depend on isignal, and if no row is found every
    ''' field keeps its old value.
    ''' </summary>
    Public Sub GetRecord_RunItem(ByRef dbcn As OleDb.OleDbConnection, ByVal isignal As Integer, ByVal stable As String, ByVal scondition As String)
        'dialog runitem
        'stable="scurrent_"  or the arraylist record name 
        'scondition="" or "where ijob=...ilayer=..."
        Dim sdbname As String = "runitem"
        ' The condition is appended with no separator, so a non-empty one needs its own leading
        ' space. For example, stable "scurrent_" and condition " where ijob=1" give "select * from
        ' scurrent_runitem where ijob=1".
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDb.OleDbCommand
            dbcmd.Connection = dbcn
            dbcmd.CommandText = sselect
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read Then
                    DLGV_RunItem.Bar = TrueValue(dbdr("runbar"))
                    DLGV_RunItem.Pin = TrueValue(dbdr("runpin"))
                    'InnerHole
                    If isignal > 2 Then
                        DLGV_RunItem.InnerHole = TrueValue(dbdr("runinnhole"))
                        DLGV_RunItem.TG = TrueValue(dbdr("runtg"))
                        DLGV_RunItem.Mao = TrueValue(dbdr("runmao"))
                    Else
                        ' With isignal at most 2, a runinnhole of 0 does not settle InnerHole on
                        ' its own. The value falls back to the outrun column of the setinn table
                        ' instead; any non-zero runinnhole forces InnerHole on.
                        If dbdr("runinnhole") = 0 Then
                            ' This secondary query always reads the scurrent_ table without a
                            ' condition, even when the main query used another prefix or a where
                            ' clause. It runs on the same connection while the first reader is
                            ' still open.
                            Dim sdbdr2 As String = "select outrun from scurrent_setinn"
                            Using dbcmd2 As New OleDbCommand(sdbdr2, dbcn)
                                Using dbdr2 As OleDb.OleDbDataReader = dbcmd2.ExecuteReader()
                                    If dbdr2.Read Then
                                        ' For example, isignal 2, runinnhole 0 and outrun true
                                        ' give InnerHole True. If setinn has no row, InnerHole
                                        ' keeps its previous value.
                                        DLGV_RunItem.InnerHole = TrueValue(dbdr2("outrun"))
                                    End If
                                End Using
                            End Using
                        Else
                            DLGV_RunItem.InnerHole = True
                        End If
                    End If

                    ' The remaining flags are read the same way for every isignal value.
                    DLGV_RunItem.CheckBreakHole = TrueValue(dbdr("runcheckhole"))
                    DLGV_RunItem.Donut = TrueValue(dbdr("runsameloc"))
                    DLGV_RunItem.JobNo = TrueValue(dbdr("runtext"))
                    DLGV_RunItem.LC = TrueValue(dbdr("runlc"))
                    DLGV_RunItem.InnerFDC = TrueValue(dbdr("runib"))
                    DLGV_RunItem.Phensi = TrueValue(dbdr("runphensi"))
                    DLGV_RunItem.customsub = TrueValue(dbdr("runcustomsub"))
                    DLGV_RunItem.LineWidth = TrueValue(dbdr("runlinewidth"))
                    DLGV_RunItem.Ratio = TrueValue(dbdr("runratio"))
                    DLGV_RunItem.CuArea = TrueValue(dbdr("runcuarea"))
                    DLGV_RunItem.LayerNo = TrueValue(dbdr("runlayerno"))
                    DLGV_RunItem.CheckLine = TrueValue(dbdr("runcheckline"))
                    DLGV_RunItem.Process = TrueValue(dbdr("runprocess"))
                    DLGV_RunItem.CutHole = TrueValue(dbdr("runcuthole"))
                    DLGV_RunItem.Font2 = TrueValue(dbdr("runtext2"))
                    DLGV_RunItem.MaskColor = TrueValue(dbdr("runmaskcolor"))
                    DLGV_RunItem.SilkColor = TrueValue(dbdr("runsilkcolor"))
                    ' The five custom-pad run flags come from columns runcustompad1..runcustompad5
                    ' and line up with the pad numbers used by GetRecord_CustomPad.
                    DLGV_RunItem.CtPad1 = TrueValue(dbdr("runcustompad1"))
                    DLGV_RunItem.CtPad2 = TrueValue(dbdr("runcustompad2"))
                    DLGV_RunItem.CtPad3 = TrueValue(dbdr("runcustompad3"))
                    DLGV_RunItem.CtPad4 = TrueValue(dbdr("runcustompad4"))
                    DLGV_RunItem.CtPad5 = TrueValue(dbdr("runcustompad5"))
                End If

            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setbed table into four structures: DLGV_BarMap, DLGV_BarInn, DLGV_BarOut and
    ''' DLGV_BarMask. There is no else branch, so with no row all four keep their earlier values.
    ''' Column names follow a bed, section, field pattern, and each assignment relies on VB
    ''' converting the column value to the field's type.
    ''' </summary>
    Public Sub GetRecord_SetBar(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "setbed"
        ' For example, prefix "scurrent_" and an empty condition give "select * from
        ' scurrent_setbed".
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    'DlgBarMap
                    DLGV_BarMap.brun = dbdr("bedmap")
                    DLGV_BarMap.chkpanel = dbdr("bedmapin")
                    DLGV_BarMap.chkmargin = dbdr("bedmapout")
                    'DlgBarInn
                    DLGV_BarInn.brun = dbdr("bedinn")
                    DLGV_BarInn.mode = dbdr("bedinnmode")
                    DLGV_BarInn.unit = dbdr("bedinnunit")
                    DLGV_BarInn.margin = dbdr("bedinnmargin")
                    DLGV_BarInn.edge = dbdr("bedinnedge")
                    DLGV_BarInn.apersize = dbdr("bedinnaper")
                    DLGV_BarInn.space = dbdr("bedinnspace")
                    DLGV_BarInn.spokecount_left = dbdr("bedinnspoke_left")
                    DLGV_BarInn.spokecount_right = dbdr("bedinnspoke_right")
                    DLGV_BarInn.spokecount_up = dbdr("bedinnspoke_up")
                    DLGV_BarInn.spokecount_down = dbdr("bedinnspoke_down")
                    DLGV_BarInn.spokewidth = dbdr("bedinnspokewidth")
                    DLGV_BarInn.baddstrength = dbdr("bedinnline")
                    DLGV_BarInn.strengthLineleng = dbdr("bedinnlineleng")
                    DLGV_BarInn.bsandwichLine = dbdr("bedinnoutline")
                    DLGV_BarInn.sandiwichSide = dbdr("bedinnoutlineside")
                    DLGV_BarInn.sandwichDist = dbdr("bedinnoutlinedist")
                    DLGV_BarInn.IsSpokeStagger = dbdr("bedinnspokestagger")
                    'DlgBarOut
                    DLGV_BarOut.brun = dbdr("bedout")
                    DLGV_BarOut.unit = dbdr("bedoutunit")
                    DLGV_BarOut.margin = dbdr("bedoutmargin")
                    DLGV_BarOut.edge = dbdr("bedoutedge")
                    'DlgBarMask
                    DLGV_BarMask.mode = dbdr("bedmask")
                    DLGV_BarMask.unit = dbdr("bedmaskunit")
                    DLGV_BarMask.margin = dbdr("bedmaskmargin")
                    DLGV_BarMask.edge = dbdr("bedmaskedge")
                    DLGV_BarMask.baddbox = dbdr("bedaddbox")
                    DLGV_BarMask.boxDist = dbdr("bedboxdist")
                End If
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reads the setPin table into six pin structures from a single row. Again there is no else
    ''' branch, so a missing row leaves every pin setting as it was.
    ''' </summary>
    Public Sub GetRecord_SetPin(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "setPin"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_PinMain.unit = dbdr("pinunit")
                    DLGV_PinMain.count = dbdr("pincount")
                    DLGV_PinMain.CountLeftDown = dbdr("pincountleftdown")
                    DLGV_PinMain.bupdown = dbdr("pinupdown")
                    DLGV_PinMain.bleftright = dbdr("pinleftright")
                    DLGV_PinMain.DistPanel = dbdr("pindistpanel")
                    DLGV_PinMain.DistPin = dbdr("pindistpin")
                    DLGV_PinMain.PinSize = dbdr("pinsize")
                    DLGV_PinMain.bPinOffset = dbdr("pinphian")
                    DLGV_PinMain.iPinOffsetSide = dbdr("pinphianmode")
                    DLGV_PinMain.PinOffsetDist = dbdr("pinphiandist")

                    DLGV_PinMap.mode = dbdr("pinmap")

                    DLGV_PinINN.unit = dbdr("pininnunit")
                    DLGV_PinINN.size = dbdr("pininnsize")
                    ' The upper bound comes from DLGV_PinMain.MAX as it already stands, not from
                    ' this row. The table must therefore have columns pininn1 up to pininn<MAX>;
                    ' with MAX 4, for example, the loop reads pininn1..pininn4, and a missing
                    ' column throws.
                    For ipos As Integer = 1 To DLGV_PinMain.MAX
                        DLGV_PinINN.pinType(ipos) = dbdr("pininn" & ipos)
                    Next

                    DLGV_PinOut.unit = dbdr("pinoutunit")
                    DLGV_PinOut.size = dbdr("pinoutsize")
                    DLGV_PinOut.bMaskArea = dbdr("pinmaskwindow")
                    ' The same MAX bound applies to the pinout1..pinout<MAX> columns, so the inner
                    ' and outer pin type arrays always get the same number of entries.
                    For ipos As Integer = 1 To DLGV_PinMain.MAX
                        DLGV_PinOut.pinType(ipos) = dbdr("pinout" & ipos)
                    Next
                    DLGV_PinMask.unit = dbdr("pinmaskunit")
                    DLGV_PinMask.size = dbdr("pinmasksize")
                    DLGV_PinMask.type = dbdr("pinmask")

                    DLGV_PinSilk.unit = dbdr("pinsilkunit")
                    DLGV_PinSilk.size = dbdr("pinsilksize")
                End If
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reads the setInn table into two parallel structures. The inn-prefixed columns fill
    ''' DLGV_InnHoleInn and the out-prefixed columns fill DLGV_InnHoleOut, field for field. If no
    ''' row exists, both are left unchanged. The outrun column read here is the same one
    ''' GetRecord_RunItem consults as its fallback.
    ''' </summary>
    Public Sub GetRecord_SetInnHole(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "setInn"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    'DlgInnHole
                    DLGV_InnHoleInn.brun = dbdr("innrun")
                    DLGV_InnHoleInn.unit = dbdr("innunit")
                    DLGV_InnHoleInn.mode = dbdr("inncreatemode")
                    DLGV_InnHoleInn.xCount = dbdr("innxcount")
                    DLGV_InnHoleInn.yCount = dbdr("innycount")
                    DLGV_InnHoleInn.xDist = dbdr("inndistx")
                    DLGV_InnHoleInn.yDist = dbdr("inndisty")
                    DLGV_InnHoleInn.Dist2Panel = dbdr("inndistpanel")
                    DLGV_InnHoleInn.size = dbdr("innsize")
                    DLGV_InnHoleInn.eachcount = dbdr("inngroup")
                    DLGV_InnHoleInn.eachDist = dbdr("inngroupdist")

                    DLGV_InnHoleOut.brun = dbdr("outrun")
                    DLGV_InnHoleOut.unit = dbdr("outunit")
                    DLGV_InnHoleOut.mode = dbdr("outcreatemode")
                    DLGV_InnHoleOut.xCount = dbdr("outxcount")
                    DLGV_InnHoleOut.yCount = dbdr("outycount")
                    DLGV_InnHoleOut.xDist = dbdr("outdistx")
                    DLGV_InnHoleOut.yDist = dbdr("outdisty")
                    DLGV_InnHoleOut.Dist2Panel = dbdr("outdistpanel")
                    DLGV_InnHoleOut.size = dbdr("outsize")
                    DLGV_InnHoleOut.eachcount = dbdr("outgroup")
                    DLGV_InnHoleOut.eachDist = dbdr("outgroupdist")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setTG table into DLGV_TG. A missing row leaves it unchanged.
    ''' </summary>
    Public Sub GetRecord_SetTG(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "setTG"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_TG.brun = dbdr("tgrun")
                    DLGV_TG.Unit = dbdr("tgunit")
                    DLGV_TG.CreateSide = dbdr("tgside")
                    DLGV_TG.HoleLayerMode = dbdr("tglayer")
                    DLGV_TG.HoleSize = dbdr("tgsize")
                    DLGV_TG.DistPanel = dbdr("tgdistpanel")
                    DLGV_TG.Formula = dbdr("tgformula")
                    ' The bound is fixed at 4 here, unlike the pin loaders. Each pass reads a pair
                    ' of columns, for example pass 2 reads tg2 and tg2_logo, so the table needs
                    ' tg1..tg4 and tg1_logo..tg4_logo.
                    For ipos As Integer = 1 To 4
                        DLGV_TG.TGPointCreation(ipos) = dbdr("tg" & ipos)
                        DLGV_TG.TGPointShape(ipos) = dbdr("tg" & ipos & "_logo")
                    Next
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setMao table into DLGV_Mao. A missing row leaves DLGV_Mao unchanged, including
    ''' bRun.
    ''' </summary>
    Public Sub GetRecord_SetMao(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "setMao"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    ' The run flag is not a column. It is switched on simply because a row exists,
                    ' and nothing in this method ever switches it off.
                    DLGV_Mao.bRun = True
                    DLGV_Mao.Unit = dbdr("maounit")
                    DLGV_Mao.CountX = dbdr("maoxcount")
                    DLGV_Mao.CountY = dbdr("maoycount")
                    DLGV_Mao.HoleSize = dbdr("maosize")
                    DLGV_Mao.DistX = dbdr("maox")
                    DLGV_Mao.DistY = dbdr("maoy")
                    DLGV_Mao.DistMode = dbdr("maolocmode")
                    DLGV_Mao.CapName = dbdr("maoname")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setFont table into DLGV_JobNo: which text parts to include, the font settings, and
    ''' per-position options.
    ''' </summary>
    Public Sub GetRecord_SetJobNo(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "setFont"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_JobNo.SlitMode = dbdr("tslit")
                    DLGV_JobNo.chkOname = dbdr("toname")
                    DLGV_JobNo.TxtOname = dbdr("tonamevalue")
                    DLGV_JobNo.chkDate = dbdr("tdate")
                    DLGV_JobNo.TxtDate = dbdr("tdatevalue")
                    DLGV_JobNo.chkLayerNo = dbdr("tlayerno")
                    DLGV_JobNo.chkOther = dbdr("tother")
                    ' The other-text value is read only when its checkbox column is set. Otherwise
                    ' it is forced to an empty string, so the stored tothervalue is ignored while
                    ' the option is off.
                    If DLGV_JobNo.chkOther Then
                        DLGV_JobNo.TxtOther = dbdr("tothervalue")
                    Else
                        DLGV_JobNo.TxtOther = ""
                    End If
                    DLGV_JobNo.chkMarkSide = dbdr("tmarkside")
                    DLGV_JobNo.Unit = dbdr("tunit")
                    DLGV_JobNo.FontHeight = dbdr("tsize")
                    DLGV_JobNo.FontType = dbdr("tfont")
                    DLGV_JobNo.DateFormat = dbdr("tdateformat")
                    ' Positions 1 to 5 each read three columns, for example position 3 reads t3,
                    ' tm3 and tl3, so the table needs all fifteen.
                    For ipos As Integer = 1 To 5
                        DLGV_JobNo.chkPos(ipos) = dbdr("t" & ipos)
                        DLGV_JobNo.DropMirror(ipos) = dbdr("tm" & ipos)
                        DLGV_JobNo.DropLayerSide(ipos) = dbdr("tl" & ipos)
                    Next
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setPhs table into DLGV_PHS. With no row, every field keeps its earlier value.
    ''' </summary>
    Public Sub GetRecord_SetPhenSi(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "setPhs"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_PHS.Unit = dbdr("phunit")
                    DLGV_PHS.bRunUpdDown = dbdr("phupdown")
                    DLGV_PHS.bRunLeftRight = dbdr("phleftright")
                    DLGV_PHS.HoleSize = dbdr("phsize")
                    DLGV_PHS.Dist2Panel = dbdr("phdistpanel")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads just the hloc column of setCheckHole into DLGV_CBkHole.LocPos. A missing row leaves
    ''' LocPos unchanged.
    ''' </summary>
    Public Sub GetRecord_SetCheckBreakHole(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "setCheckHole"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_CBkHole.LocPos = dbdr("hloc")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setLC table into DLGV_LC: unit, X and Y distances, length, and six per-layer check
    ''' flags. There is no default when no row exists.
    ''' </summary>
    Public Sub GetRecord_SetLC(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "setLC"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_LC.Unit = dbdr("lcunit")
                    DLGV_LC.DistX = dbdr("lcx")
                    DLGV_LC.DistY = dbdr("lcy")
                    DLGV_LC.Length = dbdr("lcleng")
                    DLGV_LC.ChkMap = dbdr("lcmap")
                    DLGV_LC.ChkInn = dbdr("lcinn")
                    DLGV_LC.ChkOut = dbdr("lcout")
                    DLGV_LC.ChkMask = dbdr("lcmask")
                    DLGV_LC.ChkSilk = dbdr("lcsilk")
                    DLGV_LC.ChkSai = dbdr("lcsai")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setSameLoc table into DLGV_SameLoc. Its unit column is named inputunit, not
    ''' following the pattern of the other tables; a missing row leaves every field as before.
    ''' </summary>
    Public Sub GetRecord_SameLoc(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "setSameLoc"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_SameLoc.Unit = dbdr("inputunit")
                    DLGV_SameLoc.ChkInn = dbdr("sinn")
                    DLGV_SameLoc.ChkOut = dbdr("sout")
                    DLGV_SameLoc.DonutSize = dbdr("donutsize")
                    DLGV_SameLoc.DonutThick = dbdr("donutthick")
                    DLGV_SameLoc.DonutDist = dbdr("donutdist")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the setIB table into DLGV_IB: unit, side, count and size. With no row, nothing is
    ''' assigned.
    ''' </summary>
    Public Sub GetRecord_IB(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "setIB"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then

                    DLGV_IB.Unit = dbdr("ibunit")
                    DLGV_IB.Side = dbdr("ibside")
                    DLGV_IB.Count = dbdr("ibcount")
                    DLGV_IB.Size = dbdr("ibsize")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the MLineWidth table into DLGV_LwGap. The first four columns (locunit, iside, dx, dy)
    ''' are the location set shared by all M-prefixed manual-item tables, and the rest are separate
    ''' line, gap and ring values for the inner and outer sides.
    ''' </summary>
    Public Sub GetRecord_LWGap(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "MLineWidth"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_LwGap.LocUnit = dbdr("locunit")
                    DLGV_LwGap.Side = dbdr("iside")
                    DLGV_LwGap.LocRatioX = dbdr("dx")
                    DLGV_LwGap.LocRatioY = dbdr("dy")
                    DLGV_LwGap.ChkLW_Inn = dbdr("runline_inn")
                    DLGV_LwGap.ChkRing_Inn = dbdr("runring_inn")
                    DLGV_LwGap.LW_inn = dbdr("linevalue_inn")
                    DLGV_LwGap.Gap_inn = dbdr("gapvalue_inn")
                    DLGV_LwGap.Ring_inn = dbdr("ringvalue_inn")
                    DLGV_LwGap.ChkLW_out = dbdr("runline_out")
                    DLGV_LwGap.ChkRing_out = dbdr("runring_out")
                    DLGV_LwGap.LW_out = dbdr("linevalue_out")
                    DLGV_LwGap.Gap_out = dbdr("gapvalue_out")
                    DLGV_LwGap.Ring_out = dbdr("ringvalue_out")
                Else
                    DLGV_LwGap.ChkLW_Inn = True
                    DLGV_LwGap.ChkRing_Inn = True
                    DLGV_LwGap.LW_inn = 0
                    DLGV_LwGap.Gap_inn = 0
                    DLGV_LwGap.Ring_inn = 0
                    DLGV_LwGap.ChkLW_out = True
                    DLGV_LwGap.ChkRing_out = True
                    DLGV_LwGap.LW_out = 0
                    DLGV_LwGap.Gap_out = 0
                    DLGV_LwGap.Ring_out = 0
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the MRatio table into DLGV_Ratio: the shared location columns, six layer check flags,
    ''' and an X and Y value for each of those six layers.
    ''' </summary>
    Public Sub GetRecord_LayerRatio(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "MRatio"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_Ratio.LocUnit = dbdr("locunit")
                    DLGV_Ratio.Side = dbdr("iside")
                    DLGV_Ratio.LocRatioX = dbdr("dx")
                    DLGV_Ratio.LocRatioY = dbdr("dy")
                    DLGV_Ratio.ChkMap = dbdr("runmap")
                    DLGV_Ratio.ChkInn = dbdr("runinn")
                    DLGV_Ratio.ChkOut = dbdr("runout")
                    DLGV_Ratio.ChkMask = dbdr("runmask")
                    DLGV_Ratio.ChkSilk = dbdr("runsilk")
                    DLGV_Ratio.ChkSai = dbdr("runsai")
                    DLGV_Ratio.MapX = dbdr("x_map")
                    DLGV_Ratio.MapY = dbdr("y_map")
                    DLGV_Ratio.InnX = dbdr("x_inn")
                    DLGV_Ratio.InnY = dbdr("y_inn")
                    DLGV_Ratio.OutX = dbdr("x_out")
                    DLGV_Ratio.OutY = dbdr("y_out")
                    DLGV_Ratio.MaskX = dbdr("x_mask")
                    DLGV_Ratio.MaskY = dbdr("y_mask")
                    DLGV_Ratio.SilkX = dbdr("x_silk")
                    DLGV_Ratio.SilkY = dbdr("y_silk")
                    DLGV_Ratio.SaiX = dbdr("x_sai")
                    DLGV_Ratio.SaiY = dbdr("y_sai")
                Else
                    DLGV_Ratio.MapX = 0
                    DLGV_Ratio.MapY = 0
                    DLGV_Ratio.InnX = 0
                    DLGV_Ratio.InnY = 0
                    DLGV_Ratio.OutX = 0
                    DLGV_Ratio.OutY = 0
                    DLGV_Ratio.MaskX = 0
                    DLGV_Ratio.MaskY = 0
                    DLGV_Ratio.SilkX = 0
                    DLGV_Ratio.SilkY = 0
                    DLGV_Ratio.SaiX = 0
                    DLGV_Ratio.SaiY = 0
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Mcuarea table into DLGV_CuArea: location, a unit, and separate top and bottom
    ''' values.
    ''' </summary>
    Public Sub GetRecord_CuArea(ByRef dbcn As OleDb.OleDbConnection, _
                               ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "Mcuarea"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_CuArea.LocUnit = dbdr("locunit")
                    DLGV_CuArea.Side = dbdr("iside")
                    DLGV_CuArea.LocRatioX = dbdr("dx")
                    DLGV_CuArea.LocRatioY = dbdr("dy")
                    DLGV_CuArea.CUnit = dbdr("cunit")
                    DLGV_CuArea.TopValue = dbdr("cutop")
                    DLGV_CuArea.BotValue = dbdr("cubot")
                Else
                    DLGV_CuArea.CUnit = 0
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Mtext2 table into DLGV_Font2. The inner-layer text is delivered as a list while
    ''' every other layer's text is a single value.
    ''' </summary>
    Public Sub GetRecord_Font2(ByRef dbcn As OleDb.OleDbConnection, _
                              ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "Mtext2"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Dim sinn As String = ""
        ' A new list is created on each call, so InnValue never shares a list with an earlier
        ' load. It holds exactly one entry, the tinn column, when a row exists.
        Dim sListinn As New List(Of String)
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using reader As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If reader.Read = True Then
                    DLGV_Font2.LocUnit = reader("locunit")
                    DLGV_Font2.Side = reader("iside")
                    DLGV_Font2.LocRatioX = reader("dx")
                    DLGV_Font2.LocRatioY = reader("dy")
                    DLGV_Font2.fontHeight = reader("thigh")
                    DLGV_Font2.fontType = reader("tfont")
                    DLGV_Font2.ChkMap = reader("runmap")
                    DLGV_Font2.ChkInn = reader("runinn")
                    DLGV_Font2.ChkOut = reader("runout")
                    DLGV_Font2.ChkMask = reader("runmask")
                    DLGV_Font2.ChkSilk = reader("runsilk")
                    DLGV_Font2.ChkSai = reader("runsai")


                    DLGV_Font2.MapValue = reader("tmap")
                    ' The column value is stored in a String variable first, so it is converted to
                    ' a String before being added to the list.
                    sinn = reader("tinn")
                    sListinn.Add(sinn)
                    DLGV_Font2.InnValue = sListinn ' list(of string)
                    DLGV_Font2.OutValue = reader("tout")
                    DLGV_Font2.MaskValue = reader("tmask")
                    DLGV_Font2.SilkValue = reader("tsilk")
                    DLGV_Font2.SaiValue = reader("tsai")
                Else
                    DLGV_Font2.fontHeight = 120
                    DLGV_Font2.fontType = 1
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Mlayerno table into DLGV_LayerNo: location, font height, and inner and outer check
    ''' flags.
    ''' </summary>
    Public Sub GetRecord_LayerNo(ByRef dbcn As OleDb.OleDbConnection, ByVal stable As String, ByVal scondition As String)

        Dim sdbname As String = "Mlayerno"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using reader As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If reader.Read = True Then
                    DLGV_LayerNo.LocUnit = reader("locunit")
                    DLGV_LayerNo.Side = reader("iside")
                    DLGV_LayerNo.LocRatioX = reader("dx")
                    DLGV_LayerNo.LocRatioY = reader("dy")
                    ' The column name is upper case here. The OleDb reader falls back to a
                    ' case-insensitive match on column names, so it resolves the same way as the
                    ' lower-case names elsewhere.
                    DLGV_LayerNo.fontHeight = reader("FONTSIZE")

                    DLGV_LayerNo.ChkInn = reader("chkinn")
                    DLGV_LayerNo.ChkOut = reader("chkout")
                Else
                    DLGV_LayerNo.fontHeight = 140
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Called from GetManualItemsRecord and, for a ticked cut hole, from Main.GetDatabaseRecord.
    ''' </summary>
    Public Sub GetRecord_CutHole(ByRef dbcn As OleDb.OleDbConnection, _
                              ByVal stable As String, ByVal scondition As String)


        ' Reads the Mcuthole table into DLGV_CutHole: the location set, plus a hole size and its
        ' unit.
        Dim sdbname As String = "Mcuthole"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using reader As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If reader.Read = True Then
                    DLGV_CutHole.LocUnit = reader("locunit")
                    DLGV_CutHole.Side = reader("iside")
                    DLGV_CutHole.LocRatioX = reader("dx")
                    DLGV_CutHole.LocRatioY = reader("dy")
                    DLGV_CutHole.holeSize = reader("csize")
                    DLGV_CutHole.holeUnit = reader("cunit")

                Else
                    ' With no row, the hole unit and size both default to 1, while the location
                    ' fields keep their earlier values.
                    DLGV_CutHole.holeUnit = 1
                    DLGV_CutHole.holeSize = 1
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Mprocess table into DLGV_Process: location, font height and its unit, the pshape
    ''' column as ProcessName, and six layer check flags.
    ''' </summary>
    Public Sub GetRecord_Process(ByRef dbcn As OleDb.OleDbConnection, _
                              ByVal stable As String, ByVal scondition As String)


        Dim sdbname As String = "Mprocess"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using reader As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If reader.Read = True Then
                    DLGV_Process.LocUnit = reader("locunit")
                    DLGV_Process.Side = reader("iside")
                    DLGV_Process.LocRatioX = reader("dx")
                    DLGV_Process.LocRatioY = reader("dy")
                    DLGV_Process.fontHeight = reader("fheight")
                    DLGV_Process.fontUnit = reader("fhunit")
                    DLGV_Process.ProcessName = reader("pshape")
                    DLGV_Process.ChkMap = reader("runmap")
                    DLGV_Process.ChkInn = reader("runinn")
                    DLGV_Process.ChkOut = reader("runout")
                    DLGV_Process.ChkMask = reader("runmask")
                    DLGV_Process.ChkSilk = reader("runsilk")
                    DLGV_Process.ChkSai = reader("runsai")
                Else
                    ' With no row, it sets height 140, unit 2 and an empty process name, leaving
                    ' the check flags and location as they were.
                    DLGV_Process.fontHeight = 140
                    DLGV_Process.fontUnit = 2
                    DLGV_Process.ProcessName = ""
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Mcheckline table into DLGV_CHeckLine. The lshape column becomes Shape, and linn
    ''' and lout are the inner and outer flags.
    ''' </summary>
    Public Sub GetRecord_CheckLine(ByRef dbcn As OleDb.OleDbConnection, _
                              ByVal stable As String, ByVal scondition As String)


        Dim sdbname As String = "Mcheckline"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using reader As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If reader.Read = True Then
                    DLGV_CHeckLine.LocUnit = reader("locunit")
                    DLGV_CHeckLine.Side = reader("iside")
                    DLGV_CHeckLine.LocRatioX = reader("dx")
                    DLGV_CHeckLine.LocRatioY = reader("dy")
                    DLGV_CHeckLine.Shape = reader("lshape")
                    DLGV_CHeckLine.ChkInn = reader("linn")
                    DLGV_CHeckLine.ChkOut = reader("lout")

                Else
                    ' Without a row, only Shape is cleared to an empty string; the flags and
                    ' location stay as they were.
                    DLGV_CHeckLine.Shape = ""
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Mmaskcolor table into DLGV_MaskColor, with separate top and bottom colours. There
    ''' is no else branch, so a missing row keeps the previously loaded colours.
    ''' </summary>
    Public Sub GetRecord_MaskColor(ByRef dbcn As OleDb.OleDbConnection, _
                               ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "Mmaskcolor"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_MaskColor.LocUnit = dbdr("locunit")
                    DLGV_MaskColor.Side = dbdr("iside")
                    DLGV_MaskColor.LocRatioX = dbdr("dx")
                    DLGV_MaskColor.LocRatioY = dbdr("dy")

                    DLGV_MaskColor.TopColor = dbdr("mcolor")
                    DLGV_MaskColor.BotColor = dbdr("mbcolor")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the Msilkcolor table into DLGV_SilkColor, which holds a single colour. As with mask
    ''' colour, a missing row leaves the old values in place.
    ''' </summary>
    Public Sub GetRecord_SilkColor(ByRef dbcn As OleDb.OleDbConnection, _
                               ByVal stable As String, ByVal scondition As String)
        Dim sdbname As String = "Msilkcolor"
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_SilkColor.LocUnit = dbdr("locunit")
                    DLGV_SilkColor.Side = dbdr("iside")
                    DLGV_SilkColor.LocRatioX = dbdr("dx")
                    DLGV_SilkColor.LocRatioY = dbdr("dy")

                    DLGV_SilkColor.Color = dbdr("scolor")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Loads one custom pad, selected by ino, from its own numbered table into slot ino of
    ''' DLGV_CTPad. It is the only loader here that rebuilds its target before reading.
    ''' </summary>
    Public Sub GetRecord_CustomPad(ByRef dbcn As OleDb.OleDbConnection, _
                              ByVal stable As String, ByVal scondition As String, _
                              ByVal ino As Integer)

        ' The pad number is part of the table name. For example, prefix "scurrent_", ino 2 and no
        ' condition give "select * from scurrent_Mcustompad2".
        Dim sdbname As String = "Mcustompad" & ino
        Dim sselect As String = "select * from " & stable & sdbname & scondition
        ' Replacing the slot with a new structure before the query means no value from an earlier
        ' load survives. Fields not assigned below, such as the location fields when no row
        ' exists, hold the structure's defaults.
        DLGV_CTPad(ino) = New Struct_DialogValue_CustomPad

        Using dbcmd As New OleDbCommand(sselect, dbcn)
            Using dbdr As OleDb.OleDbDataReader = dbcmd.ExecuteReader()
                If dbdr.Read = True Then
                    DLGV_CTPad(ino).LocUnit = dbdr("locunit")
                    DLGV_CTPad(ino).Side = dbdr("iside")
                    DLGV_CTPad(ino).LocRatioX = dbdr("dx")
                    DLGV_CTPad(ino).LocRatioY = dbdr("dy")
                    DLGV_CTPad(ino).Path = dbdr("cpath")
                    DLGV_CTPad(ino).CapName = dbdr("cfile")

                    DLGV_CTPad(ino).ChkMap = dbdr("runmap")
                    DLGV_CTPad(ino).ChkInn = dbdr("runinn")
                    DLGV_CTPad(ino).ChkOut = dbdr("runout")
                    DLGV_CTPad(ino).ChkMask = dbdr("runmask")
                    DLGV_CTPad(ino).ChkSilk = dbdr("runsilk")
                    DLGV_CTPad(ino).ChkSai = dbdr("runsai")
                Else
                    ' These explicit clears restate the empty state for a missing row: no path, no
                    ' file name, and every layer flag off.
                    DLGV_CTPad(ino).Path = ""
                    DLGV_CTPad(ino).CapName = ""
                    DLGV_CTPad(ino).ChkMap = False
                    DLGV_CTPad(ino).ChkInn = False
                    DLGV_CTPad(ino).ChkOut = False
                    DLGV_CTPad(ino).ChkMask = False
                    DLGV_CTPad(ino).ChkSilk = False
                    DLGV_CTPad(ino).ChkSai = False
                End If
            End Using
        End Using
    End Sub

End Class
