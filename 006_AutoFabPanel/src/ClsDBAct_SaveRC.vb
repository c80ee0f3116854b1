' Writes the panel-setup settings held in the shared DLGV_* objects into an OLE DB database,
' either into the working "scurrent_" tables or into per-record "xcustom_" tables whose rows are
' keyed by pname. New creates the one connection every command here uses, RCName supplies the
' record name, and Act clears and re-inserts twelve setting tables for each chosen target.
' SaveManualItem does the same for a single manual item in the "scurrent_m"/"xcustom_m" tables.
' Act closes and disposes the connection when it ends, so SaveManualItem has to run before Act on
' the same instance, and an instance serves one Act call.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Holds one OleDbConnection for its whole life and runs every delete and insert on it, one
''' ExecuteNonQuery at a time with no transaction around them.
''' </summary>
Public Class ClsDBAct_SaveRC
    Implements IDisposable

    Dim _bnewRC As Boolean
    Dim _bsave2current As Boolean
    Dim _srcname As String
    ''' <summary>
    ''' Created and prepared in New, then closed and disposed either at the end of Act or by
    ''' Dispose, whichever runs first.
    ''' </summary>
    Dim dbcn As OleDbConnection
    Public Sub New()
        _bnewRC = False
        _bsave2current = False
        _srcname = ""
        dbcn = New OleDbConnection

        ' ExecuteNonQuery needs an open connection and nothing else in this class opens dbcn, so
        ' every command below relies on this call having opened it.
        Call MDL_CreateDBConnection(dbcn, "SaveRC")
    End Sub
    ''' <summary>
    ''' Write-only. The value stays "" from New unless it is set. It becomes pname in every insert
    ''' Act makes and in the where clause for the record tables, so set it before calling Act.
    ''' </summary>
    Public WriteOnly Property RCName As String
        Set(ByVal value As String)
            _srcname = value
        End Set
    End Property

    ''' <summary>
    ''' bsave2current refills the scurrent_ tables, bsave2new refills the xcustom_ rows of RCName,
    ''' and bTotalyNew first registers RCName in panelname. The scurrent_ tables are emptied on
    ''' every call, even when bsave2current is False, so Act(False, True, False) leaves the current
    ''' tables empty and rewrites only the record.
    ''' </summary>
    Public Sub Act(ByVal bsave2current As Boolean, ByVal bsave2new As Boolean, ByVal bTotalyNew As Boolean)
        Dim stable As String
        Dim tbend As String
        Dim bsave As Boolean
        Dim bexecute As Boolean

        ' A brand-new record name is added to panelname first. Its value goes in as a parameter,
        ' and a null name is stored as "".
        If bTotalyNew = True Then
            Using dbcm As New OleDbCommand("insert into panelname(pname) values(?)", dbcn)
                dbcm.Parameters.AddWithValue("pname", If(_srcname, ""))
                Try
                    dbcm.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Failed to save a new record name - " & _srcname & " !" & vbLf & "Description : " & ex.Message, MsgBoxStyle.Critical, "Message")
                    ' If registering the name fails, Act returns before any delete or insert runs,
                    ' and the connection is not closed here.
                    Exit Sub
                End Try
            End Using
        End If

        ' Pass 1 works on the "scurrent_" tables and pass 2 on the "xcustom_" tables. The same
        ' table suffixes are deleted and re-inserted in both passes, and stable carries the prefix
        ' into every SaveRC_ helper.
        For ncount As Integer = 1 To 2
            bsave = False
            bexecute = False
            If ncount = 1 Then
                stable = "scurrent_"
                ' An empty filter means each delete below empties the whole current table,
                ' whatever record it held.
                tbend = ""
                bsave = bsave2current
                ' The current tables are cleared on every Act call; only the later refill depends
                ' on bsave2current.
                bexecute = True
            Else
                stable = "xcustom_"
                ' Limits the deletes to the rows of this record. sqtncm formats the name the same
                ' way the inserts store it.
                tbend = " where pname=" & sqtncm(_srcname)
                bsave = bsave2new
                If bsave2new = True Then
                    ' A totally new name cannot have rows yet, so the delete is skipped. For
                    ' example, (x, True, True) inserts record rows without deleting, (x, True,
                    ' False) deletes then inserts, and (x, False, any) leaves the record tables
                    ' alone.
                    bexecute = Not bTotalyNew
                End If
            End If

            If bexecute = True Then
                Using dbcmdel As New OleDbCommand
                    ' The twelve deletes share one command object and run in sequence. If one
                    ' throws, the rest of that pass's deletes are skipped, but the inserts below
                    ' still run.
                    Try
                        dbcmdel.Connection = dbcn
                        dbcmdel.CommandText = "delete from " & stable & "runitem" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setbed" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setpin" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setinn" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "settg" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setmao" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setcheckhole" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setsameloc" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setfont" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setlc" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setphs" & tbend
                        dbcmdel.ExecuteNonQuery()

                        dbcmdel.CommandText = "delete from " & stable & "setib" & tbend
                        dbcmdel.ExecuteNonQuery()

                    Catch ex As Exception
                        ' The failing statement is shown because CommandText still holds the
                        ' delete that threw.
                        MsgBox("Error when Delete current Record !" & vbLf & "Message :" & ex.Message & vbLf & "SQL : " & dbcmdel.CommandText, MsgBoxStyle.Critical, "Error")
                    End Try
                End Using
            End If

            ' Each helper builds and runs one insert for its table and catches its own error. A
            ' failed insert shows a message, and the remaining helpers still run.
            If bsave = True Then
                Call SaveRC_RunItem(stable, _srcname)
                Call SaveRC_Bar(stable, _srcname)
                Call SaveRC_Pin(stable, _srcname)
                Call SaveRC_InnHole(stable, _srcname)
                Call SaveRC_TG(stable, _srcname)
                Call SaveRC_Mao(stable, _srcname)
                ' This helper writes into the setfont table and may fill DLGV_JobNo.TxtOname on
                ' pass 1. Pass 2 then stores that same filled-in name.
                Call SaveRC_JobNo(stable, _srcname)
                Call SaveRC_PhenSi(stable, _srcname)
                Call SaveRC_CheckBreakHole(stable, _srcname)
                Call SaveRC_LC(stable, _srcname)
                Call SaveRC_SameLoc(stable, _srcname)
                Call SaveRC_IB(stable, _srcname)
            End If

        Next

        ' Closes and disposes the shared connection, so any later call on this instance has no
        ' usable connection.
        If dbcn.State = ConnectionState.Open Then dbcn.Close()
        dbcn.Dispose()
    End Sub

    ''' <summary>
    ''' Stores one row of on/off switches and settings that record which panel features are run,
    ''' read from DLGV_RunItem.
    ''' </summary>
    Private Sub SaveRC_RunItem(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "runitem"

        Dim s As String

        ' The column list and the value list must stay the same length and order, because the
        ' values are matched by position. runccd, runexpand and runprintlogo are written as False
        ' on every save. runsameloc comes from Donut, runtext from JobNo and runtext2 from Font2.
        ' The last value, InnerFDC, is concatenated as is to close the list.
        s = "insert into " & stable & stbname & _
        "(pname,runbar,runpin,runinnhole,runtg,runmao,runcheckhole,runsameloc,runtext,runlc,runphensi,runccd,runcustomsub,runexpand,runprintlogo,runlinewidth,runratio,runcuarea,runtext2,runlayerno,runcuthole,runprocess,runcheckline,runmaskcolor,runsilkcolor,runcustompad1,runcustompad2,runcustompad3,runcustompad4,runcustompad5,runib) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_RunItem.Bar) & _
        sqnumcm(DLGV_RunItem.Pin) & _
        sqnumcm(DLGV_RunItem.InnerHole) & _
        sqnumcm(DLGV_RunItem.TG) & _
        sqnumcm(DLGV_RunItem.Mao) & _
        sqnumcm(DLGV_RunItem.CheckBreakHole) & _
        sqnumcm(DLGV_RunItem.Donut) & _
        sqnumcm(DLGV_RunItem.JobNo) & _
        sqnumcm(DLGV_RunItem.LC) & _
        sqnumcm(DLGV_RunItem.Phensi) & _
        sqnumcm(False) & _
        sqnumcm(DLGV_RunItem.customsub) & _
        sqnumcm(False) & _
        sqnumcm(False) & _
        sqnumcm(DLGV_RunItem.LineWidth) & _
        sqnumcm(DLGV_RunItem.Ratio) & _
        sqnumcm(DLGV_RunItem.CuArea) & _
        sqnumcm(DLGV_RunItem.Font2) & _
        sqnumcm(DLGV_RunItem.LayerNo) & _
        sqnumcm(DLGV_RunItem.CutHole) & _
        sqnumcm(DLGV_RunItem.Process) & _
        sqnumcm(DLGV_RunItem.CheckLine) & _
        sqnumcm(DLGV_RunItem.MaskColor) & _
        sqnumcm(DLGV_RunItem.SilkColor) & _
        sqnumcm(DLGV_RunItem.CtPad1) & _
        sqnumcm(DLGV_RunItem.CtPad2) & _
        sqnumcm(DLGV_RunItem.CtPad3) & _
        sqnumcm(DLGV_RunItem.CtPad4) & _
        sqnumcm(DLGV_RunItem.CtPad5) & _
        DLGV_RunItem.InnerFDC & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the bed-bar settings from DLGV_BarMap, DLGV_BarInn, DLGV_BarOut and DLGV_BarMask into
    ''' the setbed table.
    ''' </summary>
    Private Sub SaveRC_Bar(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setbed"

        Dim s As String
        Dim nbedoutline As Integer
        ' bedout is forced to 0 only for the current table when DLGV_JobInfo.signalcount is 1.
        ' Otherwise it is CInt(DLGV_BarOut.brun), and in VB CInt(True) gives -1. With signalcount
        ' 1 and brun True, scurrent_setbed gets 0 while xcustom_setbed gets -1.
        If stable = "scurrent_" Then
            If DLGV_JobInfo.signalcount = 1 Then
                nbedoutline = 0
            Else
                nbedoutline = CInt(DLGV_BarOut.brun)
            End If
        Else
            nbedoutline = CInt(DLGV_BarOut.brun)
        End If

        ' Values must follow the column order: the inner-bar settings (brun through sandwichDist)
        ' are followed by the outer, mask, spoke counts and spoke width. IsSpokeStagger is
        ' concatenated last as is.
        s = "insert into " & stable & stbname & _
        "(pname,bedmap,bedmapin,bedmapout,bedinn,bedinnmode,bedinnunit,bedinnmargin,bedinnedge,bedinnaper,bedinnspace,bedinnline,bedinnlineleng,bedinnoutline,bedinnoutlineside,bedinnoutlinedist,bedout,bedoutunit,bedoutmargin,bedoutedge,bedmask,bedmaskunit,bedmaskmargin,bedmaskedge,bedaddbox,bedboxdist,bedinnspoke_left,bedinnspoke_right,bedinnspoke_up,bedinnspoke_down,bedinnspokewidth,bedinnspokestagger) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_BarMap.brun) & _
        sqnumcm(DLGV_BarMap.chkpanel) & _
        sqnumcm(DLGV_BarMap.chkmargin) & _
        sqnumcm(DLGV_BarInn.brun) & _
        sqnumcm(DLGV_BarInn.mode) & _
        sqnumcm(DLGV_BarInn.unit) & _
        sqnumcm(DLGV_BarInn.margin) & _
        sqnumcm(DLGV_BarInn.edge) & _
        sqnumcm(DLGV_BarInn.apersize) & _
        sqnumcm(DLGV_BarInn.space) & _
        sqnumcm(DLGV_BarInn.baddstrength) & _
        sqnumcm(DLGV_BarInn.strengthLineleng) & _
        sqnumcm(DLGV_BarInn.bsandwichLine) & _
        sqnumcm(DLGV_BarInn.sandiwichSide) & _
        sqnumcm(DLGV_BarInn.sandwichDist) & _
        sqnumcm(nbedoutline) & _
        sqnumcm(DLGV_BarOut.unit) & _
        sqnumcm(DLGV_BarOut.margin) & _
        sqnumcm(DLGV_BarOut.edge) & _
        sqnumcm(DLGV_BarMask.mode) & _
        sqnumcm(DLGV_BarMask.unit) & _
        sqnumcm(DLGV_BarMask.margin) & _
        sqnumcm(DLGV_BarMask.edge) & _
        sqnumcm(DLGV_BarMask.baddbox) & _
        sqnumcm(DLGV_BarMask.boxDist) & _
        sqnumcm(DLGV_BarInn.spokecount_left) & _
        sqnumcm(DLGV_BarInn.spokecount_right) & _
        sqnumcm(DLGV_BarInn.spokecount_up) & _
        sqnumcm(DLGV_BarInn.spokecount_down) & _
        sqnumcm(DLGV_BarInn.spokewidth) & _
        DLGV_BarInn.IsSpokeStagger & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQl : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the pin settings of the main, map, inner, outer, mask and silk pin dialogs in one
    ''' setpin row.
    ''' </summary>
    Private Sub SaveRC_Pin(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setpin"

        Dim s As String
        ' pinType is read at indexes 1 through 7 for both the inner and outer groups, feeding
        ' pininn1..7 and pinout1..7. Those arrays must therefore reach index 7. CountLeftDown goes
        ' last without a helper.
        s = "insert into " & stable & stbname & _
        "(pname,pinunit,pincount,pinupdown,pinleftright,pindistpanel,pindistpin,pinsize,pinphian,pinphianmode,pinphiandist,pinmap," & _
        "pininnunit,pininnsize,pininn1,pininn2,pininn3,pininn4,pininn5,pininn6,pininn7," & _
        "pinoutunit,pinoutsize,pinmaskwindow,pinout1,pinout2,pinout3,pinout4,pinout5,pinout6,pinout7," & _
        "pinmaskunit,pinmasksize,pinmask," & _
        "pinsilkunit,pinsilksize,pincountleftdown) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_PinMain.unit) & _
        sqnumcm(DLGV_PinMain.count) & _
        sqnumcm(DLGV_PinMain.bupdown) & _
        sqnumcm(DLGV_PinMain.bleftright) & _
        sqnumcm(DLGV_PinMain.DistPanel) & _
        sqnumcm(DLGV_PinMain.DistPin) & _
        sqnumcm(DLGV_PinMain.PinSize) & _
        sqnumcm(DLGV_PinMain.bPinOffset) & _
        sqnumcm(DLGV_PinMain.iPinOffsetSide) & _
        sqnumcm(DLGV_PinMain.PinOffsetDist) & _
        sqnumcm(DLGV_PinMap.mode) & _
        sqnumcm(DLGV_PinINN.unit) & _
        sqnumcm(DLGV_PinINN.size) & _
        sqnumcm(DLGV_PinINN.pinType(1)) & _
        sqnumcm(DLGV_PinINN.pinType(2)) & _
        sqnumcm(DLGV_PinINN.pinType(3)) & _
        sqnumcm(DLGV_PinINN.pinType(4)) & _
        sqnumcm(DLGV_PinINN.pinType(5)) & _
        sqnumcm(DLGV_PinINN.pinType(6)) & _
        sqnumcm(DLGV_PinINN.pinType(7)) & _
        sqnumcm(DLGV_PinOut.unit) & _
        sqnumcm(DLGV_PinOut.size) & _
        sqnumcm(DLGV_PinOut.bMaskArea) & _
        sqnumcm(DLGV_PinOut.pinType(1)) & _
        sqnumcm(DLGV_PinOut.pinType(2)) & _
        sqnumcm(DLGV_PinOut.pinType(3)) & _
        sqnumcm(DLGV_PinOut.pinType(4)) & _
        sqnumcm(DLGV_PinOut.pinType(5)) & _
        sqnumcm(DLGV_PinOut.pinType(6)) & _
        sqnumcm(DLGV_PinOut.pinType(7)) & _
        sqnumcm(DLGV_PinMask.unit) & _
        sqnumcm(DLGV_PinMask.size) & _
        sqnumcm(DLGV_PinMask.type) & _
        sqnumcm(DLGV_PinSilk.unit) & _
        sqnumcm(DLGV_PinSilk.size) & _
        DLGV_PinMain.CountLeftDown & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the inner-layer group (inn*) and the outer-layer group (out*) of hole settings side by
    ''' side in one row.
    ''' </summary>
    Private Sub SaveRC_InnHole(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setInn"

        Dim s As String
        ' The two groups use the same eleven fields in the same order, and sqnum closes the list
        ' with the outer eachDist. A field added to one group needs a matching column and value in
        ' the same position.
        s = "insert into " & stable & stbname & _
        "(pname,innrun,innunit,inncreatemode," & _
        "innxcount,innycount,inndistx,inndisty,inndistpanel,innsize," & _
        "inngroup,inngroupdist," & _
        "outrun,outunit,outcreatemode," & _
        "outxcount,outycount,outdistx,outdisty,outdistpanel,outsize," & _
        "outgroup,outgroupdist) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_InnHoleInn.brun) & _
        sqnumcm(DLGV_InnHoleInn.unit) & _
        sqnumcm(DLGV_InnHoleInn.mode) & _
        sqnumcm(DLGV_InnHoleInn.xCount) & _
        sqnumcm(DLGV_InnHoleInn.yCount) & _
        sqnumcm(DLGV_InnHoleInn.xDist) & _
        sqnumcm(DLGV_InnHoleInn.yDist) & _
        sqnumcm(DLGV_InnHoleInn.Dist2Panel) & _
        sqnumcm(DLGV_InnHoleInn.size) & _
        sqnumcm(DLGV_InnHoleInn.eachcount) & _
        sqnumcm(DLGV_InnHoleInn.eachDist) & _
        sqnumcm(DLGV_InnHoleOut.brun) & _
        sqnumcm(DLGV_InnHoleOut.unit) & _
        sqnumcm(DLGV_InnHoleOut.mode) & _
        sqnumcm(DLGV_InnHoleOut.xCount) & _
        sqnumcm(DLGV_InnHoleOut.yCount) & _
        sqnumcm(DLGV_InnHoleOut.xDist) & _
        sqnumcm(DLGV_InnHoleOut.yDist) & _
        sqnumcm(DLGV_InnHoleOut.Dist2Panel) & _
        sqnumcm(DLGV_InnHoleOut.size) & _
        sqnumcm(DLGV_InnHoleOut.eachcount) & _
        sqnum(DLGV_InnHoleOut.eachDist) & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the TG hole settings. The four point-creation flags are numbers, the four point shapes
    ''' are quoted text, and Formula goes last as is.
    ''' </summary>
    Private Sub SaveRC_TG(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "settg"

        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,tgrun,tgunit,tgsize,tgdistpanel,tgside," & _
        "tglayer,tg1,tg2,tg3,tg4," & _
        "tg1_logo,tg2_logo,tg3_logo,tg4_logo,tgformula) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_TG.brun) & _
        sqnumcm(DLGV_TG.Unit) & _
        sqnumcm(DLGV_TG.HoleSize) & _
        sqnumcm(DLGV_TG.DistPanel) & _
        sqnumcm(DLGV_TG.CreateSide) & _
        sqnumcm(DLGV_TG.HoleLayerMode) & _
        sqnumcm(DLGV_TG.TGPointCreation(1)) & _
        sqnumcm(DLGV_TG.TGPointCreation(2)) & _
        sqnumcm(DLGV_TG.TGPointCreation(3)) & _
        sqnumcm(DLGV_TG.TGPointCreation(4)) & _
        sqtcoma(DLGV_TG.TGPointShape(1)) & _
        sqtcoma(DLGV_TG.TGPointShape(2)) & _
        sqtcoma(DLGV_TG.TGPointShape(3)) & _
        sqtcoma(DLGV_TG.TGPointShape(4)) & DLGV_TG.Formula & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the Mao hole grid (counts, size, distances, location mode) and a caption name. CapName
    ''' is quoted with sqtncm because it ends the list.
    ''' </summary>
    Private Sub SaveRC_Mao(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setmao"

        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,maorun,maounit,maoxcount,maoycount,maosize,maox,maoy,maolocmode,maoname) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_Mao.bRun) & _
        sqnumcm(DLGV_Mao.Unit) & _
        sqnumcm(DLGV_Mao.CountX) & _
        sqnumcm(DLGV_Mao.CountY) & _
        sqnumcm(DLGV_Mao.HoleSize) & _
        sqnumcm(DLGV_Mao.DistX) & _
        sqnumcm(DLGV_Mao.DistY) & _
        sqnumcm(DLGV_Mao.DistMode) & _
        sqtncm(DLGV_Mao.CapName) & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the job-number text settings into the setfont table, including up to five positions,
    ''' each with its own enable flag, mirror and layer side.
    ''' </summary>
    Private Sub SaveRC_JobNo(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setFont"


        Dim s As String

        ' Built from the current work path on each call, but only its file name is used, and only
        ' when the name field below needs a default.
        Dim fi As New FileInfo(MDL_GetCurGWKPath)
        ' When "use name" is on but no name was typed (empty or "-"), the file name without
        ' extension becomes the text. For example, a work file "A123.xyz" gives "A123". This
        ' writes into the shared DLGV_JobNo, so the default persists after the save.
        If DLGV_JobNo.chkOname = True AndAlso (DLGV_JobNo.TxtOname = "" Or DLGV_JobNo.TxtOname = "-") Then
            DLGV_JobNo.TxtOname = Path.GetFileNameWithoutExtension(fi.Name)
        End If

        ' trun is stored as 1 on every save. Position slots run from 1 to 5, and DropLayerSide(5)
        ' closes the list without a helper.
        s = "insert into " & stable & stbname & _
        "(pname,trun,tslit," & _
        "toname,tonamevalue," & _
        "tdate,tdatevalue,tdateformat," & _
        "tlayerno," & _
        "tother,tothervalue," & _
        "tmarkside,tunit,tsize,tfont," & _
        "t1,tm1,tl1," & _
        "t2,tm2,tl2," & _
        "t3,tm3,tl3," & _
        "t4,tm4,tl4," & _
        "t5,tm5,tl5" & _
        ") " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(1) & _
        sqnumcm(DLGV_JobNo.SlitMode) & _
        sqnumcm(DLGV_JobNo.chkOname) & _
        sqtcoma(DLGV_JobNo.TxtOname) & _
        sqnumcm(DLGV_JobNo.chkDate) & _
        sqtcoma(DLGV_JobNo.TxtDate) & _
        sqnumcm(DLGV_JobNo.DateFormat) & _
        sqnumcm(DLGV_JobNo.chkLayerNo) & _
        sqnumcm(DLGV_JobNo.chkOther) & _
        sqtcoma(DLGV_JobNo.TxtOther) & _
        sqnumcm(DLGV_JobNo.chkMarkSide) & _
        sqnumcm(DLGV_JobNo.Unit) & _
        sqnumcm(DLGV_JobNo.FontHeight) & _
        sqnumcm(DLGV_JobNo.FontType) & _
        sqnumcm(DLGV_JobNo.chkPos(1)) & _
        sqnumcm(DLGV_JobNo.DropMirror(1)) & _
        sqnumcm(DLGV_JobNo.DropLayerSide(1)) & _
        sqnumcm(DLGV_JobNo.chkPos(2)) & _
        sqnumcm(DLGV_JobNo.DropMirror(2)) & _
        sqnumcm(DLGV_JobNo.DropLayerSide(2)) & _
        sqnumcm(DLGV_JobNo.chkPos(3)) & _
        sqnumcm(DLGV_JobNo.DropMirror(3)) & _
        sqnumcm(DLGV_JobNo.DropLayerSide(3)) & _
        sqnumcm(DLGV_JobNo.chkPos(4)) & _
        sqnumcm(DLGV_JobNo.DropMirror(4)) & _
        sqnumcm(DLGV_JobNo.DropLayerSide(4)) & _
        sqnumcm(DLGV_JobNo.chkPos(5)) & _
        sqnumcm(DLGV_JobNo.DropMirror(5)) & _
        DLGV_JobNo.DropLayerSide(5) & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the PHS hole settings (unit, up/down and left/right switches, size, distance to panel)
    ''' as one setphs row.
    ''' </summary>
    Private Sub SaveRC_PhenSi(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setphs"

        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,phunit,phupdown,phleftright,phsize,phdistpanel) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_PHS.Unit) & _
        sqnumcm(DLGV_PHS.bRunUpdDown) & _
        sqnumcm(DLGV_PHS.bRunLeftRight) & _
        sqnumcm(DLGV_PHS.HoleSize) & _
        sqnum(DLGV_PHS.Dist2Panel) & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the check-break-hole row. hrun is written as True on every save, and only the location
    ''' comes from DLGV_CBkHole.
    ''' </summary>
    Private Sub SaveRC_CheckBreakHole(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setcheckhole"

        Dim s As String

        s = "insert into " & stable & stbname & _
        "(pname,hrun,hloc) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(True) & _
        DLGV_CBkHole.LocPos & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the LC settings: unit, X/Y distance, length and one switch per layer (map, inner,
    ''' outer, mask, silk, sai), with ChkSai concatenated last as is.
    ''' </summary>
    Private Sub SaveRC_LC(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setlc"

        Dim s As String

        s = "insert into " & stable & stbname & _
        "(pname,lcunit,lcx,lcy,lcleng,lcmap,lcinn,lcout,lcmask,lcsilk,lcsai) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_LC.Unit) & _
        sqnumcm(DLGV_LC.DistX) & _
        sqnumcm(DLGV_LC.DistY) & _
        sqnumcm(DLGV_LC.Length) & _
        sqnumcm(DLGV_LC.ChkMap) & _
        sqnumcm(DLGV_LC.ChkInn) & _
        sqnumcm(DLGV_LC.ChkOut) & _
        sqnumcm(DLGV_LC.ChkMask) & _
        sqnumcm(DLGV_LC.ChkSilk) & _
        DLGV_LC.ChkSai & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the same-location donut settings. Only the inner and outer switches come from
    ''' DLGV_SameLoc.
    ''' </summary>
    Private Sub SaveRC_SameLoc(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setsameloc"

        Dim s As String
        ' smask, ssilk and ssai are written as False on every save, whatever the dialog holds.
        s = "insert into " & stable & stbname & _
        "(pname,sinn,sout,smask,ssilk,ssai,inputunit,donutsize,donutthick,donutdist) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_SameLoc.ChkInn) & _
        sqnumcm(DLGV_SameLoc.ChkOut) & _
        sqnumcm(False) & _
        sqnumcm(False) & _
        sqnumcm(False) & _
        sqnumcm(DLGV_SameLoc.Unit) & _
        sqnumcm(DLGV_SameLoc.DonutSize) & _
        sqnumcm(DLGV_SameLoc.DonutThick) & _
        sqnum(DLGV_SameLoc.DonutDist) & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the IB settings (unit, side, count, size) as one setib row.
    ''' </summary>
    Private Sub SaveRC_IB(ByVal stable As String, ByVal srcname As String)

        Dim stbname As String
        stbname = "setib"

        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,ibunit,ibside,ibcount,ibsize) " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_IB.Unit) & _
        sqnumcm(DLGV_IB.Side) & _
        sqnumcm(DLGV_IB.Count) & _
        sqnum(DLGV_IB.Size) & ")"

        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Saves one manual item, picked by sitem, into its own table. The table name is the prefix
    ''' "scurrent_m" or "xcustom_m" plus a suffix chosen from the item kind. With IsCustomTable the
    ''' record's rows are replaced as well as the current table, and ictpadno is used only for
    ''' custom pads.
    ''' </summary>
    Public Sub SaveManualItem(ByVal IsCustomTable As Boolean, ByVal sitem As String, ByVal srcname As String, ByVal ictpadno As Integer)
        Dim stable As String
        Dim stbname As String = ""
        ' An sitem that matches none of these kinds leaves stbname as "". The deletes then name
        ' the bare prefix, and the insert loop below matches nothing, so no row is written.
        Select Case sitem
            Case Strings_ItemKind.LineWgap
                stbname = "linewidth"

            Case Strings_ItemKind.LayerRatio
                stbname = "ratio"

            Case Strings_ItemKind.CuArea
                stbname = "cuarea"

            Case Strings_ItemKind.Font2
                stbname = "text2"

            Case Strings_ItemKind.LayerNo
                stbname = "layerno"

            Case Strings_ItemKind.CutHole
                stbname = "cuthole"

            Case Strings_ItemKind.Process
                stbname = "process"

            Case Strings_ItemKind.CheckLine
                stbname = "checkline"

            Case Strings_ItemKind.MaskColor
                stbname = "maskcolor"

            Case Strings_ItemKind.SilkColor
                stbname = "silkcolor"

            Case Strings_ItemKind.CustomPad
                ' Custom pads have one table per pad number; ictpadno 3 gives "CustomPad3", so the
                ' tables become "xcustom_mCustomPad3" and "scurrent_mCustomPad3".
                stbname = "CustomPad" & ictpadno

        End Select

        ' One command object runs the record delete and then the current-table delete. An error in
        ' either only shows a message, and the inserts below still run.
        Using dbcmdel As New OleDbCommand
            dbcmdel.Connection = dbcn

            If IsCustomTable = True Then
                stable = "xcustom_m"
                'Delete for Custom Table
                dbcmdel.CommandText = "delete from " & stable & stbname & " where pname=?"
                ' Only this record's rows are deleted from the custom table, with the name passed
                ' as a parameter; a null name matches "".
                dbcmdel.Parameters.AddWithValue("pname", If(srcname, ""))
                Try
                    dbcmdel.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Error when Delete Manual Custom Record !" & vbLf & "Message :" & ex.Message & vbLf & "SQL : " & dbcmdel.CommandText, MsgBoxStyle.Critical, "Error")
                End Try
                ' Cleared so the following unfiltered delete on the current table runs with no
                ' leftover parameter.
                dbcmdel.Parameters.Clear()

            End If

            ' The current table is emptied whichever branch ran; the inserts below go to the
            ' record's "xcustom_m" table (when saving to a record) and to the current one.
            stable = "scurrent_m"
            'Delete for Current Table
            dbcmdel.CommandText = "delete from " & stable & stbname
            Try
                dbcmdel.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error when Delete Manual Current Record !" & vbLf & "Message :" & ex.Message & vbLf & "SQL : " & dbcmdel.CommandText, MsgBoxStyle.Critical, "Error")
            End Try

        End Using

        ' With IsCustomTable the record table is written first and the current table second, from
        ' the same DLGV_* values. Without it only the current table gets a row.
        For Each stable In If(IsCustomTable, {"xcustom_m", "scurrent_m"}, {"scurrent_m"})
            Select Case sitem
                Case Strings_ItemKind.LineWgap
                    Call SaveMRC_LineWidth(stable, stbname, srcname)

                Case Strings_ItemKind.LayerRatio
                    Call SaveMRC_Ratio(stable, stbname, srcname)

                Case Strings_ItemKind.CuArea
                    Call SaveMRC_Cuarea(stable, stbname, srcname)

                Case Strings_ItemKind.Font2
                    Call SaveMRC_Font2(stable, stbname, srcname)

                Case Strings_ItemKind.LayerNo
                    Call SaveMRC_LayerNo(stable, stbname, srcname)

                Case Strings_ItemKind.CutHole
                    Call SaveMRC_CutHole(stable, stbname, srcname)

                Case Strings_ItemKind.Process
                    Call SaveMRC_Process(stable, stbname, srcname)

                Case Strings_ItemKind.CheckLine
                    Call SaveMRC_CheckLine(stable, stbname, srcname)

                Case Strings_ItemKind.MaskColor
                    Call SaveMRC_MaskColor(stable, stbname, srcname)

                Case Strings_ItemKind.SilkColor
                    Call SaveMRC_SilkColor(stable, stbname, srcname)
                Case Strings_ItemKind.CustomPad
                    Call SaveMRC_CustomPad(stable, stbname, srcname, ictpadno)
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Inserts the line-width/gap item: side, location unit and X/Y location ratios, then the
    ''' inner-layer and the outer-layer switches and values, with Ring_out closing the list through
    ''' sqnum.
    ''' </summary>
    Private Sub SaveMRC_LineWidth(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,iside,locunit,dx,dy,runline_inn,runring_inn,linevalue_inn,gapvalue_inn,ringvalue_inn,runline_out,runring_out,linevalue_out,gapvalue_out,ringvalue_out" & _
        ") " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_LwGap.Side) & _
        sqnumcm(DLGV_LwGap.LocUnit) & _
        sqnumcm(DLGV_LwGap.LocRatioX) & _
        sqnumcm(DLGV_LwGap.LocRatioY) & _
        sqnumcm(DLGV_LwGap.ChkLW_Inn) & _
        sqnumcm(DLGV_LwGap.ChkRing_Inn) & _
        sqnumcm(DLGV_LwGap.LW_inn) & _
        sqnumcm(DLGV_LwGap.Gap_inn) & _
        sqnumcm(DLGV_LwGap.Ring_inn) & _
        sqnumcm(DLGV_LwGap.ChkLW_out) & _
        sqnumcm(DLGV_LwGap.ChkRing_out) & _
        sqnumcm(DLGV_LwGap.LW_out) & _
        sqnumcm(DLGV_LwGap.Gap_out) & _
        sqnum(DLGV_LwGap.Ring_out) & ")"
        '===================================================================================8
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the layer-ratio item. Six run switches are followed by X/Y pairs for the same six
    ''' layers in the same order (map, inn, out, mask, silk, sai), so the two lists must be changed
    ''' together.
    ''' </summary>
    Private Sub SaveMRC_Ratio(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,iside,locunit,dx,dy,runmap,runinn,runout,runmask,runsilk,runsai," & _
        "x_map,y_map,x_inn,y_inn,x_out,y_out,x_mask,y_mask,x_silk,y_silk,x_Sai,y_Sai" & _
        ") " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_Ratio.Side) & _
        sqnumcm(DLGV_Ratio.LocUnit) & _
        sqnumcm(DLGV_Ratio.LocRatioX) & _
        sqnumcm(DLGV_Ratio.LocRatioY) & _
        sqnumcm(DLGV_Ratio.ChkMap) & _
        sqnumcm(DLGV_Ratio.ChkInn) & _
        sqnumcm(DLGV_Ratio.ChkOut) & _
        sqnumcm(DLGV_Ratio.ChkMask) & _
        sqnumcm(DLGV_Ratio.ChkSilk) & _
        sqnumcm(DLGV_Ratio.ChkSai) & _
        sqnumcm(DLGV_Ratio.MapX) & _
        sqnumcm(DLGV_Ratio.MapY) & _
        sqnumcm(DLGV_Ratio.InnX) & _
        sqnumcm(DLGV_Ratio.InnY) & _
        sqnumcm(DLGV_Ratio.OutX) & _
        sqnumcm(DLGV_Ratio.OutY) & _
        sqnumcm(DLGV_Ratio.MaskX) & _
        sqnumcm(DLGV_Ratio.MaskY) & _
        sqnumcm(DLGV_Ratio.SilkX) & _
        sqnumcm(DLGV_Ratio.SilkY) & _
        sqnumcm(DLGV_Ratio.SaiX) & _
        sqnum(DLGV_Ratio.SaiY) & ")"
        '===================================================================================8
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the copper-area item: location fields, the unit, then the top and bottom values,
    ''' with the bottom value closing the list.
    ''' </summary>
    Private Sub SaveMRC_Cuarea(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,cunit,cutop,cubot" & _
      ") " & _
      "values(" & sqtcoma(srcname) & _
      sqnumcm(DLGV_CuArea.Side) & _
      sqnumcm(DLGV_CuArea.LocUnit) & _
      sqnumcm(DLGV_CuArea.LocRatioX) & _
      sqnumcm(DLGV_CuArea.LocRatioY) & _
      sqnumcm(DLGV_CuArea.CUnit) & _
      sqnumcm(DLGV_CuArea.TopValue) & _
      sqnum(DLGV_CuArea.BotValue) & ")"
        '===================================================================================8
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the second text item. Empty text fields are replaced by "-" before saving, so no
    ''' text column is written as an empty string.
    ''' </summary>
    Private Sub SaveMRC_Font2(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        Dim snull As String = "-"
        ' Map, out, mask, silk and sai values are overwritten with "-" in the shared DLGV_Font2
        ' object itself. That is why the second table in SaveManualItem's loop already sees "-".
        If DLGV_Font2.MapValue = "" Then DLGV_Font2.MapValue = snull
        Dim sinn As String
        ' Only the first entry of the InnValue list is stored; an empty list stores "-" without
        ' changing the list. For example, a list of ("A", "B") saves "A".
        If DLGV_Font2.InnValue.Count = 0 Then
            sinn = snull
        Else
            sinn = DLGV_Font2.InnValue.Item(0)
        End If

        If DLGV_Font2.OutValue = "" Then DLGV_Font2.OutValue = snull
        If DLGV_Font2.MaskValue = "" Then DLGV_Font2.MaskValue = snull
        If DLGV_Font2.SilkValue = "" Then DLGV_Font2.SilkValue = snull
        If DLGV_Font2.SaiValue = "" Then DLGV_Font2.SaiValue = snull

        ' The six run switches and the six text columns follow the same layer order, and SaiValue
        ' closes the list through sqtncm.
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,thigh,tfont,runmap,runinn,runout,runmask,runsilk,runsai," & _
      "tmap,tinn,tout,tmask,tsilk,tsai" & _
      ") " & _
      "values(" & sqtcoma(srcname) & _
      sqnumcm(DLGV_Font2.Side) & _
      sqnumcm(DLGV_Font2.LocUnit) & _
      sqnumcm(DLGV_Font2.LocRatioX) & _
      sqnumcm(DLGV_Font2.LocRatioY) & _
      sqnumcm(DLGV_Font2.fontHeight) & _
      sqnumcm(DLGV_Font2.fontType) & _
      sqnumcm(DLGV_Font2.ChkMap) & _
      sqnumcm(DLGV_Font2.ChkInn) & _
      sqnumcm(DLGV_Font2.ChkOut) & _
      sqnumcm(DLGV_Font2.ChkMask) & _
      sqnumcm(DLGV_Font2.ChkSilk) & _
      sqnumcm(DLGV_Font2.ChkSai) & _
      sqtcoma(DLGV_Font2.MapValue) & _
      sqtcoma(sinn) & _
      sqtcoma(DLGV_Font2.OutValue) & _
      sqtcoma(DLGV_Font2.MaskValue) & _
      sqtcoma(DLGV_Font2.SilkValue) & _
      sqtncm(DLGV_Font2.SaiValue) & ")"
        '===================================================================================8
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the layer-number item: location fields, font height and the inner/outer switches,
    ''' with ChkOut concatenated last as is.
    ''' </summary>
    Private Sub SaveMRC_LayerNo(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,fontsize,chkinn,chkout" & _
      ") " & _
      "values(" & sqtcoma(srcname) & _
      sqnumcm(DLGV_LayerNo.Side) & _
      sqnumcm(DLGV_LayerNo.LocUnit) & _
      sqnumcm(DLGV_LayerNo.LocRatioX) & _
      sqnumcm(DLGV_LayerNo.LocRatioY) & _
      sqnumcm(DLGV_LayerNo.fontHeight) & _
      sqnumcm(DLGV_LayerNo.ChkInn) & _
      DLGV_LayerNo.ChkOut & ")"
        '===================================================================================8
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the cut-hole item: location fields, hole size, and holeUnit concatenated last as is.
    ''' </summary>
    Private Sub SaveMRC_CutHole(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,csize,cunit" & _
      ") " & _
      "values(" & sqtcoma(srcname) & _
      sqnumcm(DLGV_CutHole.Side) & _
      sqnumcm(DLGV_CutHole.LocUnit) & _
      sqnumcm(DLGV_CutHole.LocRatioX) & _
      sqnumcm(DLGV_CutHole.LocRatioY) & _
      sqnumcm(DLGV_CutHole.holeSize) & _
      DLGV_CutHole.holeUnit & ")"
        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the process-text item. ProcessName is the only quoted field, stored as pshape, and
    ''' it is followed by the six layer switches.
    ''' </summary>
    Private Sub SaveMRC_Process(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,fheight,fhunit,pshape,runmap,runinn,runout,runmask,runsilk,runsai" & _
      ") " & _
      "values(" & sqtcoma(srcname) & _
      sqnumcm(DLGV_Process.Side) & _
      sqnumcm(DLGV_Process.LocUnit) & _
      sqnumcm(DLGV_Process.LocRatioX) & _
      sqnumcm(DLGV_Process.LocRatioY) & _
      sqnumcm(DLGV_Process.fontHeight) & _
      sqnumcm(DLGV_Process.fontUnit) & _
      sqtcoma(DLGV_Process.ProcessName) & _
      sqnumcm(DLGV_Process.ChkMap) & _
      sqnumcm(DLGV_Process.ChkInn) & _
      sqnumcm(DLGV_Process.ChkOut) & _
      sqnumcm(DLGV_Process.ChkMask) & _
      sqnumcm(DLGV_Process.ChkSilk) & _
      DLGV_Process.ChkSai & ")"
        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the check-line item. Shape is stored as quoted text, followed by the inner and outer
    ''' switches.
    ''' </summary>
    Private Sub SaveMRC_CheckLine(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,iside,locunit,dx,dy,lshape,linn,lout" & _
        ") " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_CHeckLine.Side) & _
        sqnumcm(DLGV_CHeckLine.LocUnit) & _
        sqnumcm(DLGV_CHeckLine.LocRatioX) & _
        sqnumcm(DLGV_CHeckLine.LocRatioY) & _
        sqtcoma(DLGV_CHeckLine.Shape) & _
        sqnumcm(DLGV_CHeckLine.ChkInn) & _
        DLGV_CHeckLine.ChkOut & ")"
        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the mask-colour item. Top and bottom colours are stored as quoted text, and BotColor
    ''' ends the list through sqtncm.
    ''' </summary>
    Private Sub SaveMRC_MaskColor(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,iside,locunit,dx,dy,mcolor,mbcolor" & _
        ") " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_MaskColor.Side) & _
        sqnumcm(DLGV_MaskColor.LocUnit) & _
        sqnumcm(DLGV_MaskColor.LocRatioX) & _
        sqnumcm(DLGV_MaskColor.LocRatioY) & _
        sqtcoma(DLGV_MaskColor.TopColor) & _
        sqtncm(DLGV_MaskColor.BotColor) & ")"
        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the silk-colour item, with a single quoted colour after the location fields.
    ''' </summary>
    Private Sub SaveMRC_SilkColor(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
        "(pname,iside,locunit,dx,dy,scolor" & _
        ") " & _
        "values(" & sqtcoma(srcname) & _
        sqnumcm(DLGV_SilkColor.Side) & _
        sqnumcm(DLGV_SilkColor.LocUnit) & _
        sqnumcm(DLGV_SilkColor.LocRatioX) & _
        sqnumcm(DLGV_SilkColor.LocRatioY) & _
        sqtncm(DLGV_SilkColor.Color) & ")"
        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Inserts the custom pad whose settings sit at DLGV_CTPad(ino). ino is the same number
    ''' SaveManualItem appended to the table name, so the pad entry and its table match.
    ''' </summary>
    Private Sub SaveMRC_CustomPad(ByVal stable As String, ByVal stbname As String, ByVal srcname As String, ByVal ino As Integer)

        Dim s As String
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,cpath,cfile,runmap,runinn,runout,runmask,runsilk,runsai" & _
      ") " & _
      "values(" & sqtcoma(srcname) & _
      sqnumcm(DLGV_CTPad(ino).Side) & _
      sqnumcm(DLGV_CTPad(ino).LocUnit) & _
      sqnumcm(DLGV_CTPad(ino).LocRatioX) & _
      sqnumcm(DLGV_CTPad(ino).LocRatioY) & _
      sqtcoma(DLGV_CTPad(ino).Path) & _
      sqtcoma(DLGV_CTPad(ino).CapName) & _
      sqnumcm(DLGV_CTPad(ino).ChkMap) & _
      sqnumcm(DLGV_CTPad(ino).ChkInn) & _
      sqnumcm(DLGV_CTPad(ino).ChkOut) & _
      sqnumcm(DLGV_CTPad(ino).ChkMask) & _
      sqnumcm(DLGV_CTPad(ino).ChkSilk) & _
      DLGV_CTPad(ino).ChkSai & ")"

        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    Private Sub SaveMRC_(ByVal stable As String, ByVal stbname As String, ByVal srcname As String)
        Dim s As String
        s = "insert into " & stable & stbname & _
      "(pname,iside,locunit,dx,dy,) " & _
      "values(" & sqtcoma(srcname)
        '==================================================================================
        Using dbcm As New OleDbCommand(s, dbcn)
            Try
                dbcm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error to Save Record !" & vbLf & "Message : " & ex.Message & vbLf & "SQL : " & dbcm.CommandText, MsgBoxStyle.Exclamation, "Error")
            End Try
        End Using
    End Sub
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Me.disposedValue = False Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Releases the shared connection when Act did not already do so, then records the disposal and
    ''' skips finalization.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If dbcn.State = ConnectionState.Open Then dbcn.Close()
        dbcn.Dispose()

        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
