''' <summary>
''' Creates one manually requested panel item and records it in the database. Act matches the
''' item-kind text against the program's display strings and hands off to one Create* method. Each
''' Create* method sets the item's column to -1 for the source row in scurrent_runitem, and also in
''' xcustom_runitem when bsave2db is True. In that save case it first stores the manual side,
''' location ratios and GCBUNITS into that item's shared DLGV_* settings object. It then builds its
''' creation action and runs it with an empty RunLayer, False as the first argument and the
''' auto-mode flag. The three write-only properties must be set before Act, because their fields are
''' only read from there.
''' </summary>
Public Class ClsAct_ManualItemCreation
    Dim _bEng As Boolean
    Dim _bauto As Boolean
    ''' <summary>
    ''' Custom pad index. It picks the DLGV_CTPad entry and the column suffix for custom pads, and
    ''' it is passed to SaveManualItem for every item kind, not only for custom pads.
    ''' </summary>
    Dim _ictpadno As Integer

    ''' <summary>
    ''' Forwarded as IsEngLang to whichever creation action Act runs; it stays False if never set.
    ''' </summary>
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal bEng As Boolean)
            _bEng = bEng
        End Set
    End Property
    ''' <summary>
    ''' Passed as the second argument of each creation action's Act call.
    ''' </summary>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal b As Boolean)
            _bauto = b
        End Set
    End Property
    ''' <summary>
    ''' Read only by the custom-pad branch of Act and by both save helpers.
    ''' </summary>
    Public WriteOnly Property CustomPadNo() As Integer
        Set(ByVal ino As Integer)
            _ictpadno = ino
        End Set
    End Property

    Sub New()
    End Sub

    ''' <summary>
    ''' sitem must equal the display text that MDL_GetProgramString returns for an item kind; text
    ''' that matches no case causes no save and no creation. bsave2db chooses between updating both
    ''' tables (True) or only the current table (False). srcname is the pname of the row to update.
    ''' </summary>
    Sub Act(ByVal dbcn As OleDb.OleDbConnection, ByVal sitem As String, ByVal bsave2db As Boolean, ByVal srcname As String)
        Select Case sitem
            Case MDL_GetProgramString(Strings_ItemKind.LineWgap)
                CreateLineWgap(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.LayerRatio)
                CreateLayerRatio(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.CuArea)
                CreateCuArea(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.Font2)
                CreateFont2(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.LayerNo)
                CreateLayerNo(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.CutHole)
                CreateCutHole(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.Process)
                CreateProcess(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.CheckLine)
                CreateCheckLine(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.MaskColor)
                CreateMaskColor(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.SilkColor)
                CreateSilkColor(dbcn, bsave2db, srcname)

            Case MDL_GetProgramString(Strings_ItemKind.CustomPad)
                CreateCustomPad(dbcn, bsave2db, srcname, _ictpadno)
        End Select
        ' Reached after whichever branch ran, and also when sitem matched nothing, but not when a
        ' branch throws.
        WeldeNor.Gf.Unmark()
    End Sub
    ''' <summary>
    ''' Pattern shared by every Create* method below: only the action class, the DLGV_* object, the
    ''' column name and the item kind differ. The ByRef parameters are never reassigned, so callers'
    ''' values are left as they were.
    ''' </summary>
    Private Sub CreateLineWgap(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        Dim act As New ClsAct_CreateLwGap
        Dim sdbsavecolname As String = "runlinewidth"

        If bsave2db Then
            ' Side is set before the two ratio lookups because both take it as input. Location is
            ' stored only on the save path, so with bsave2db False the settings object keeps
            ' whatever side and ratios it already held.
            DLGV_LwGap.Side = MDL_GetManualCreationSide()
            DLGV_LwGap.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_LwGap.Side)
            DLGV_LwGap.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_LwGap.Side)
            DLGV_LwGap.LocUnit = GCBUNITS
            ' The custom-table update runs before the current-table one; if it throws, the current
            ' table is not updated and nothing is drawn.
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LineWgap)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LineWgap)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LineWgap)
        End If

        act.IsEngLang = _bEng
        ' Every Create* method in this class leaves RunLayer empty and passes False as the first
        ' Act argument.
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub
    Private Sub CreateLayerRatio(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        Dim act As New ClsAct_CreateRatioBox
        Dim sdbsavecolname As String = "runratio"

        If bsave2db Then
            DLGV_Ratio.Side = MDL_GetManualCreationSide()
            DLGV_Ratio.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_Ratio.Side)
            DLGV_Ratio.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_Ratio.Side)
            DLGV_Ratio.LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LayerRatio)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LayerRatio)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LayerRatio)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub
    ''' <summary>
    ''' Same flow as CreateLineWgap, writing column runlayerno and the DLGV_LayerNo settings.
    ''' </summary>
    Private Sub CreateLayerNo(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        Dim act As New ClsAct_CreateLayerNo
        Dim sdbsavecolname As String = "runlayerno"

        If bsave2db Then
            DLGV_LayerNo.Side = MDL_GetManualCreationSide()
            DLGV_LayerNo.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_LayerNo.Side)
            DLGV_LayerNo.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_LayerNo.Side)
            DLGV_LayerNo.LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LayerNo)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LayerNo)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.LayerNo)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub
    Private Sub CreateCutHole(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        ' Same flow, writing column runcuthole and the DLGV_CutHole settings.
        Dim act As New ClsAct_CreateCutHole
        Dim sdbsavecolname As String = "runcuthole"

        If bsave2db Then
            DLGV_CutHole.Side = MDL_GetManualCreationSide()
            DLGV_CutHole.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CutHole.Side)
            DLGV_CutHole.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CutHole.Side)
            DLGV_CutHole.LocUnit = GCBUNITS
        
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CutHole)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CutHole)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CutHole)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub

    Private Sub CreateCheckLine(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        ' Same flow, writing column runcheckline and the DLGV_CHeckLine settings.
        Dim act As New ClsAct_CreateCheckLine
        Dim sdbsavecolname As String = "runcheckline"

        If bsave2db Then
            DLGV_CHeckLine.Side = MDL_GetManualCreationSide()
            DLGV_CHeckLine.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CHeckLine.Side)
            DLGV_CHeckLine.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CHeckLine.Side)
            DLGV_CHeckLine.LocUnit = GCBUNITS
        
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CheckLine)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CheckLine)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CheckLine)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub

    Private Sub CreateCuArea(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        Dim act As New ClsAct_CreateCuArea
        Dim sdbsavecolname As String = "runcuarea"

        If bsave2db Then
            DLGV_CuArea.Side = MDL_GetManualCreationSide()
            DLGV_CuArea.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CuArea.Side)
            DLGV_CuArea.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CuArea.Side)
            DLGV_CuArea.LocUnit = GCBUNITS

            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CuArea)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CuArea)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CuArea)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub

    Private Sub CreateFont2(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        Dim act As New ClsAct_CreateFont2
        ' The Font2 item is stored under column runtext2, a name that does not follow the
        ' item-kind name.
        Dim sdbsavecolname As String = "runtext2"

        If bsave2db Then
            DLGV_Font2.Side = MDL_GetManualCreationSide()
            DLGV_Font2.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_Font2.Side)
            DLGV_Font2.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_Font2.Side)
            DLGV_Font2.LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.Font2)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.Font2)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.Font2)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub

    Private Sub CreateProcess(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        Dim act As New ClsAct_CreateProcess
        Dim sdbsavecolname As String = "runprocess"


        If bsave2db Then
            DLGV_Process.Side = MDL_GetManualCreationSide()
            DLGV_Process.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_Process.Side)
            DLGV_Process.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_Process.Side)
            DLGV_Process.LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.Process)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.Process)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.Process)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub
    'CreateMaskColor
    Private Sub CreateMaskColor(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        ' Same flow, writing column runmaskcolor and the DLGV_MaskColor settings.
        Dim act As New ClsAct_CreateMaskColor
        Dim sdbsavecolname As String = "runmaskcolor"


        If bsave2db Then
            DLGV_MaskColor.Side = MDL_GetManualCreationSide()
            DLGV_MaskColor.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_MaskColor.Side)
            DLGV_MaskColor.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_MaskColor.Side)
            DLGV_MaskColor.LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.MaskColor)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.MaskColor)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.MaskColor)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub
    'CreateSilkColor
    Private Sub CreateSilkColor(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)
        ' Same flow, writing column runsilkcolor and the DLGV_SilkColor settings.
        Dim act As New ClsAct_CreateSilkColor
        Dim sdbsavecolname As String = "runsilkcolor"

        If bsave2db Then
            DLGV_SilkColor.Side = MDL_GetManualCreationSide()
            DLGV_SilkColor.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_SilkColor.Side)
            DLGV_SilkColor.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_SilkColor.Side)
            DLGV_SilkColor.LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.SilkColor)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.SilkColor)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.SilkColor)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto)

    End Sub

    Private Sub CreateCustomPad(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String, ByVal ino As Integer)
        ' Differs from the others only through ino. It is appended to the column name and indexes
        ' DLGV_CTPad, so ino 3 writes column runcustompad3 and the DLGV_CTPad(3) settings.
        ' DLGV_CTPad must hold an entry at ino, and the action receives ino as a third Act
        ' argument.
        Dim act As New ClsAct_CreateCustomPad
        Dim sdbsavecolname As String = "runcustompad" & ino

        If bsave2db Then
            DLGV_CTPad(ino).Side = MDL_GetManualCreationSide()
            DLGV_CTPad(ino).LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CTPad(ino).Side)
            DLGV_CTPad(ino).LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CTPad(ino).Side)
            DLGV_CTPad(ino).LocUnit = GCBUNITS
            SaveItem2CustomTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CustomPad)
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CustomPad)
        Else
            SaveItem2CurrentTable(dbcn, sdbsavecolname, srcname, Strings_ItemKind.CustomPad)
        End If

        act.IsEngLang = _bEng
        act.RunLayer = ""
        act.Act(False, _bauto, ino)

    End Sub


    Private Sub Create(ByRef dbcn As OleDb.OleDbConnection, ByRef bsave2db As Boolean, ByRef srcname As String)

    End Sub

    ''' <summary>
    ''' Sets the item's column to -1 in xcustom_runitem for the row whose pname matches. No error is
    ''' caught here, so a failed update stops the whole creation before SaveManualItem runs and before
    ''' the item is drawn.
    ''' </summary>
    Private Sub SaveItem2CustomTable(ByRef cn As OleDb.OleDbConnection, ByRef scolname As String, ByRef srcname As String, ByRef sitemname As String)
        ' SaveManualItem gets True here. The ClsDBAct_SaveRC instance is disposed in Finally
        ' whether the update and the save succeed or not.
        Dim act As New ClsDBAct_SaveRC
        Try
        Using cmd As New OleDb.OleDbCommand
            cmd.Connection = cn
            ' scolname is one of the fixed column names set in the Create* methods. pname is bound
            ' through the ? placeholder; OleDb matches parameters by position, so the "@pname"
            ' name plays no part in matching.
            cmd.CommandText = "update xcustom_runitem set " & scolname & "=-1 where pname=?"
            ' A Nothing srcname is sent as an empty string, so it matches only rows whose pname is
            ' empty.
            cmd.Parameters.AddWithValue("@pname", If(srcname, ""))
            cmd.ExecuteNonQuery()
        End Using
        act.SaveManualItem(True, sitemname, srcname, _ictpadno)
        Finally
            act.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike SaveItem2CustomTable, a failed update here is reported in a message box.
    ''' SaveManualItem still runs afterwards, with False.
    ''' </summary>
    Private Sub SaveItem2CurrentTable(ByRef cn As OleDb.OleDbConnection, ByRef scolname As String, ByRef srcname As String, ByRef sitemname As String)
        Dim act As New ClsDBAct_SaveRC
        Using cmd As New OleDb.OleDbCommand
            cmd.Connection = cn
            cmd.CommandText = "update scurrent_runitem set " & scolname & "=-1 where pname=?"
            cmd.Parameters.AddWithValue("@pname", If(srcname, ""))
            Try
                cmd.ExecuteNonQuery()
            Catch exp As Exception
                ' Chr(10) puts the message, the description and the failing SQL text on separate
                ' lines.
                MsgBox("SQL ERROR ! " & Chr(10) & "Description : " & exp.Message & Chr(10) & "Command : " & cmd.CommandText)
            End Try

        End Using
        ' Gets the same pad index as the custom path, whatever the item kind.
        act.SaveManualItem(False, sitemname, srcname, _ictpadno)
        act.Dispose()
    End Sub

End Class
