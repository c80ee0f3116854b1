' Lets the user set up panelisation for the current job: panel size, bed size, unit and which
' layer kinds to process. On load, the form reads the job's outline extents and layer makeup from
' the WeldeNor design objects, then overlays any values saved earlier in the actionvalue table for
' the current job name. The unit drop-down converts the four size fields in place, using _iunit as
' the unit they are currently shown in. Go and Next validate the input with CheckValue, then copy
' it into DLGV_JobInfo and insert or update the actionvalue row. The caller reads getbtn to tell
' which button closed the dialog.
Imports WeldeNor
Imports System.Data.OleDb
Public Class FrmSetJob
    ''' <summary>
    ''' Holds the name of the button that closed the dialog ("btngo", "btnnext" or "btnback"), and
    ''' stays empty until one of them is clicked.
    ''' </summary>
    Private sbtn As String
    Private _ScriptPath As String
    Private _bEng As Boolean
    Private Const sTable As String = "AutoFabPanel"
    ''' <summary>
    ''' Physical layer index of the outline layer used for the panel size. Zero means none has been
    ''' found yet, and SetPanelSize then asks the user to pick a layer.
    ''' </summary>
    Private _ioutline As Integer
    ''' <summary>
    ''' Number of signal layers on a single side, found by GetSignalLayerCount. It decides which bed
    ''' margin pair btnsetbedsize_Click takes and is saved as layernum.
    ''' </summary>
    Private _isignalcount As Integer
    ''' <summary>
    ''' Unit index the size text boxes are currently expressed in. dropunit_SelectedIndexChanged
    ''' uses it as the source unit when converting, so it must be updated only after a conversion
    ''' succeeds.
    ''' </summary>
    Private _iunit As Integer
    Private _sDBmdb As String
    Private _scurgwkname, _spanelmode As String
    ''' <summary>
    ''' When True, SetDialogValue skips the first-run detection and always enables the Go button.
    ''' </summary>
    Private _bsameoldmode As Boolean = False
    ''' <summary>
    ''' Connection owned by this form: MDL_CreateDBConnection sets it up in Load, the dialog's
    ''' queries share it, and FormClosing closes and disposes it.
    ''' </summary>
    Private dbcn As New OleDbConnection
    ''' <summary>
    ''' Set by SetDialogValue when no actionvalue row exists for the job. CollectDialogValue then
    ''' inserts a new row instead of updating one.
    ''' </summary>
    Private bfirstrun As Boolean = False

    ''' <summary>
    ''' Takes the language flag from the global bIsEng and does not change the thread culture.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _bEng = bIsEng
    End Sub
    ''' <summary>
    ''' When beng is True, also switches both the application culture and the UI culture to en-US
    ''' before the form loads.
    ''' </summary>
    Public Sub New(ByVal beng As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _bEng = beng
        If beng Then
            My.Application.ChangeCulture("en-US")
            My.Application.ChangeUICulture("en-US")
        End If
    End Sub

    ''' <summary>
    ''' Only stores the flag. It affects the captions only if it is set before the form's Load event
    ''' runs.
    ''' </summary>
    Public WriteOnly Property IsEnglish() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property

    ''' <summary>
    ''' The caller checks this after ShowDialog to tell Back from Go and Next, because all three set
    ''' DialogResult OK.
    ''' </summary>
    Public ReadOnly Property getbtn() As String
        Get
            Return sbtn
        End Get
    End Property
    Public WriteOnly Property MDBFile() As String
        Set(ByVal value As String)
            _sDBmdb = value
        End Set
    End Property
    ''' <summary>
    ''' Job name used as the actionvalue key in every query this form runs, so it must be set before
    ''' the form is shown.
    ''' </summary>
    Public WriteOnly Property CurGwkJobName() As String
        Set(ByVal value As String)
            _scurgwkname = value
        End Set
    End Property
    ''' <summary>
    ''' Panel mode name. Load shows it in the caption, SetDialogValue compares it with the default
    ''' mode, and CollectDialogValue saves it as pname.
    ''' </summary>
    Public WriteOnly Property PanelRunMode() As String
        Set(ByVal value As String)
            _spanelmode = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads, because it is read only in SetDialogValue.
    ''' </summary>
    Public WriteOnly Property UseSameLastRecord() As Boolean
        Set(ByVal value As Boolean)
            _bsameoldmode = value
        End Set
    End Property
    Public WriteOnly Property BtngoEnabled() As Boolean
        Set(ByVal value As Boolean)
            btngo.Enabled = value
        End Set
    End Property

#Region "Get Set DialogControl Value"
    ''' <summary>
    ''' The setter adds the value as a drop-down item and selects the first item, but it leaves
    ''' _isignalcount unchanged. The getter therefore returns the count computed by
    ''' GetSignalLayerCount.
    ''' </summary>
    Public Property SignalLayerCount() As Integer
        Get
            Return _isignalcount
        End Get
        Set(ByVal value As Integer)
            droplayer.Items.Add(value)
            droplayer.SelectedIndex = 0
        End Set
    End Property
    Public Property txtonamevalue() As String
        Get
            Return txtoname.Text
        End Get
        Set(ByVal value As String)
            txtoname.Text = value
        End Set
    End Property
    Public Property DropUnitValue() As Integer
        Get
            Return dropunit.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            dropunit.SelectedIndex = value
        End Set
    End Property
    ''' <summary>
    ''' An empty box reads as 0 through the "0" fallback. Any other text goes through an implicit
    ''' conversion to Single. The three properties below follow the same pattern.
    ''' </summary>
    Public Property txtpxvalue() As Single
        Get
            Return IIf(txtpx.Text <> "", txtpx.Text, "0")
        End Get
        Set(ByVal value As Single)
            txtpx.Text = value
        End Set
    End Property
    Public Property txtpyvalue() As Single
        Get
            Return IIf(txtpy.Text <> "", txtpy.Text, "0")
        End Get
        Set(ByVal value As Single)
            txtpy.Text = value
        End Set
    End Property
    Public Property txtbxvalue() As Single
        Get
            Return IIf(txtbx.Text <> "", txtbx.Text, "0")
        End Get
        Set(ByVal value As Single)
            txtbx.Text = value
        End Set
    End Property
    Public Property txtbyvalue() As Single
        Get
            Return IIf(txtby.Text <> "", txtby.Text, "0")
        End Get
        Set(ByVal value As Single)
            txtby.Text = value
        End Set
    End Property
    Public WriteOnly Property chkdrlenabled() As Boolean
        Set(ByVal value As Boolean)
            chkdrl.Enabled = value
        End Set
    End Property
    Public WriteOnly Property chkmapenabled() As Boolean
        Set(ByVal value As Boolean)
            chkmap.Enabled = value
        End Set
    End Property
    Public WriteOnly Property chkinnerenabled() As Boolean
        Set(ByVal value As Boolean)
            chkinner.Enabled = value
        End Set
    End Property
    Public WriteOnly Property chkouterenabled() As Boolean
        Set(ByVal value As Boolean)
            chkouter.Enabled = value
        End Set
    End Property
    Public WriteOnly Property chkmaskenabled() As Boolean
        Set(ByVal value As Boolean)
            chkmask.Enabled = value
        End Set
    End Property
    Public WriteOnly Property chksilkenabled() As Boolean
        Set(ByVal value As Boolean)
            chksilk.Enabled = value
        End Set
    End Property
    Public WriteOnly Property chksaienabled() As Boolean
        Set(ByVal value As Boolean)
            chksai.Enabled = value
        End Set
    End Property
    Public WriteOnly Property IPL_Outline() As Integer
        Set(ByVal value As Integer)
            _ioutline = value
        End Set
    End Property
    Public ReadOnly Property IsFirstRunning() As Boolean
        Get
            Return bfirstrun
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fills the panel X/Y boxes with the width and height of the outline layer's centre-line
    ''' extents. It falls back to a layer chosen by the user when no outline layer is known.
    ''' </summary>
    Private Sub SetPanelSize()
        Dim lgLayerGroup As New ELayerGroup
        Dim lgPhysicalLayers As New EPhysicalLayers
        Dim lgPhyLayer As New EPhysicalLayer
        Dim extRect As ERect
        Dim lI As Integer
        Dim sMsg As String

        ' Changing SelectedIndex can fire dropunit_SelectedIndexChanged, which converts any
        ' existing text from the old _iunit. The next line keeps _iunit in step either way.
        dropunit.SelectedIndex = Globals.GCBUNITS
        _iunit = dropunit.SelectedIndex

        ' Scans downward and stops at the first match, so the highest-numbered outline layer wins.
        ' If none matches, _ioutline keeps its earlier value, for example one set through
        ' IPL_Outline.
        For lI = lgPhysicalLayers.NLayers To 1 Step -1
            If lgPhysicalLayers.Item(lI).LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_OUTLINE Then
                _ioutline = lI : Exit For
            End If
        Next

        ' A nonzero integer counts as True here, so any found outline index selects layer group
        ' "P" followed by that index.
        If _ioutline Then
            lgLayerGroup.Text = "P" & _ioutline
            extRect = lgLayerGroup.CenterLineExtents
        Else
            ' Cancelling the pick dialog leaves the size boxes unchanged.
            If lgLayerGroup.SetFromUserLayerPickDialog(If(bIsEng, "Select Layer", "選擇圖層")) = False Then Exit Sub
            extRect = lgLayerGroup.CenterLineExtents
        End If

        ' The size is taken as max minus min, e.g. xMin 0 and xMax 250 gives a panel X of 250. If
        ' the lower-left corner is not at (0,0), the user must confirm; answering No leaves the
        ' boxes unchanged.
        If extRect.xMin <> 0 Or extRect.yMin <> 0 Then
            If bIsEng Then
                sMsg = "The origin of outline layer [" & lgLayerGroup.Text & "] is not set at (0,0) !" & vbCrLf & "Please confirm !"
            Else
                sMsg = "圖層 " & lgLayerGroup.Text & " 的左下角基準點並不是在座標(0,0)點上 !" & vbCrLf & "這樣可能會導致版框執行的結果不正確，是否要繼續 ?"
            End If
            If MsgBox(sMsg, MsgBoxStyle.Exclamation + vbYesNo, "Warning") = vbYes Then
                txtpxvalue = CSng(extRect.xMax - extRect.xMin)
                txtpyvalue = CSng(extRect.yMax - extRect.yMin)
            End If
        Else
            txtpxvalue = CSng(extRect.xMax - extRect.xMin)
            txtpyvalue = CSng(extRect.yMax - extRect.yMin)
        End If
    End Sub
    ''' <summary>
    ''' Counts signal layers whose side is not BOTH and offers that count as a drop-down item. For
    ''' example, a top, two internal and a bottom signal layer give 4.
    ''' </summary>
    Private Sub GetSignalLayerCount()
        Dim lgPhysicalLayers As New EPhysicalLayers
        Dim lgLayer As EPhysicalLayer
        Dim i As Integer

        _isignalcount = 0
        For i = 1 To lgPhysicalLayers.NLayers
            lgLayer = lgPhysicalLayers.Item(i)
            If lgLayer.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SIGNAL Then
                ' Signal layers marked as both sides are left out of the count.
                If lgLayer.Side <> GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_BOTH Then
                    _isignalcount += 1
                End If
            End If
        Next

        ' Each call appends another item, and selecting index 0 always shows the first one added.
        droplayer.Items.Add(_isignalcount)
        droplayer.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Enables the layer-kind check boxes that match layers present in the job. It only ever
    ''' enables them, so boxes stay as the designer left them when no matching layer exists.
    ''' </summary>
    Private Sub GetEachLayerKind()
        Dim lgPhysicalLayers As New EPhysicalLayers
        Dim lgLayer As EPhysicalLayer
        Dim lgDrillRoutLayers As New EHoleRoutLayers
        Dim i As Integer

        If lgDrillRoutLayers.NLayers > 0 Then
            For i = 1 To lgDrillRoutLayers.NLayers
                ' A case-insensitive prefix test, so a hole/rout layer named "drl_top" enables the
                ' drill box. The loop stops at the first match.
                If UCase(Microsoft.VisualBasic.Left(lgDrillRoutLayers.Item(i).Name, 3)) = "DRL" Then chkdrl.Enabled = True : Exit For
            Next
        End If
        For i = 1 To lgPhysicalLayers.NLayers
            lgLayer = lgPhysicalLayers.Item(i)
            ' Top or bottom signal layers enable the outer box, and internal ones enable the inner
            ' box. Mask, silk and SAI layers each enable their own box.
            Select Case lgLayer.LayerType
                Case GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SIGNAL
                    If lgLayer.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_BOTTOM Or lgLayer.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_TOP Then
                        chkouter.Enabled = True
                    ElseIf lgLayer.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_INTERNAL Then
                        chkinner.Enabled = True
                    End If
                Case GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_MASK : chkmask.Enabled = True
                Case GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SILK : chksilk.Enabled = True
                Case GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SAI : chksai.Enabled = True
                Case Else
                    ' Any other layer type enables the map box only when the layer's name is
                    ' exactly MAP, ignoring case.
                    If UCase(lgLayer.Name) = "MAP" Then chkmap.Enabled = True
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Loads the values saved for the current job from actionvalue over those found from the
    ''' design, then decides whether this is a first run and whether Go may be used.
    ''' </summary>
    Private Sub SetDialogValue()
        Dim bfound As Boolean = False
        Using cmd As New System.Data.OleDb.OleDbCommand
            With cmd
                .Connection = dbcn
                .CommandText = "select oname , iunit , panelx , panely , bedx , bedy from actionvalue where actionname=?"
                ' A Nothing job name is sent as an empty string, which simply matches no row
                ' unless such a row exists.
                .Parameters.AddWithValue("@actionname", If(_scurgwkname, ""))
                Using dr As System.Data.IDataReader = .ExecuteReader
                    If dr.Read Then
                        bfound = True
                        txtonamevalue = dr("oname")
                        ' The unit is applied before the sizes. The conversion handler then acts
                        ' on the values SetPanelSize wrote earlier, and the stored sizes that
                        ' follow are shown as saved, without being converted again.
                        Globals.GCBUNITS = dr("iunit")
                        dropunit.SelectedIndex = Globals.GCBUNITS
                        txtpxvalue = dr("panelx")
                        txtpyvalue = dr("panely")
                        txtbxvalue = dr("bedx")
                        txtbyvalue = dr("bedy")
                    End If
                End Using
            End With
        End Using


        ' Without a saved row, the form marks a first run and re-reads the outline extents. Go is
        ' then enabled unless the lower-cased panel mode equals the default mode string; reusing
        ' the last record always enables it.
        If _bsameoldmode = False Then
            If bfound = False Then
                bfirstrun = True
                SetPanelSize() '直接取得Job的XY Size,和他所在的Outline layer
            End If
            ' In the default mode, the empty branch leaves Go in whatever state the designer or
            ' BtngoEnabled set.
            If LCase(_spanelmode) = CLS_Strings.str_PanelMode_default Then
            Else
                btngo.Enabled = True
            End If
        Else
            btngo.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Copies every settings row whose pname equals smode from the xcustom_ tables into the
    ''' matching scurrent_ tables, one fixed table pair after another, on the shared connection.
    ''' </summary>
    Private Sub SetRunitem(ByVal smode As String)
        Try
            Using cmd As New OleDbCommand
                With cmd
                    .Connection = dbcn
                    Dim sLayer, sCommand As String
                    '1.set run item
                    sCommand = "insert into scurrent_runitem select * from xcustom_runitem where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '2.set bed define
                    sCommand = "insert into scurrent_setbed select * from xcustom_setbed where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '3.set pinhole
                    sCommand = "insert into scurrent_setpin select * from xcustom_setpin where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '4.set inn signal
                    sCommand = "insert into scurrent_setinn select * from xcustom_setinn where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '5.set tooling
                    sCommand = "insert into scurrent_settg select * from xcustom_settg where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '6.set target MAO
                    sCommand = "insert into scurrent_setmao select * from xcustom_setmao where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '7.set check hole
                    sCommand = "insert into scurrent_setcheckhole select * from xcustom_setcheckhole where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '8.set same location left bottom
                    sCommand = "insert into scurrent_setsameloc select * from xcustom_setsameloc where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '9.set pass number based on font library
                    sCommand = "insert into scurrent_setfont select * from xcustom_setfont where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '10.set loop back Label
                    sCommand = "insert into scurrent_setlc select * from xcustom_setlc where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '11.set loop back P1 P2
                    sCommand = "insert into scurrent_setphs select * from xcustom_setphs where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    '12.set ib layer
                    sLayer = "ib"
                    ' The first twelve table pairs are appended to without first clearing the
                    ' target.
                    sCommand = "insert into scurrent_set" & sLayer & " select * from xcustom_set" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    sLayer = "ccd"

                    '12.1  Sub panel
                    sLayer = "customsub"

                    '12.2 Expand
                    sLayer = "expand"

                    '12.3 Printlogo
                    sLayer = "printlogo"

                    '13.set layer line width
                    sLayer = "linewidth"
                    ' From here on, each scurrent_m table is emptied completely before the rows
                    ' for smode are copied in, so it holds only that mode's rows.
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into [scurrent_m" & sLayer & "] select * from [xcustom_m" & sLayer & "] where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '14.set layer ratio
                    sLayer = "ratio"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '15.set layer cu area
                    sLayer = "cuarea"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '16.set layer LCParam's Text2 field
                    sLayer = "text2"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '17.set layerno
                    sLayer = "layerno"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '18.set cu hole
                    sLayer = "cuthole"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '18.1 set process setup
                    sLayer = "process"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '18.2 set layer's checkline length and angle
                    sLayer = "checkline"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '18.3 set layer's mask color definition
                    sLayer = "maskcolor"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '18.4 set layer's silk color definition
                    sLayer = "silkcolor"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                    '18.5 set custom pad location
                    sLayer = "custompad1"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sLayer = "custompad2"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sLayer = "custompad3"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sLayer = "custompad4"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sLayer = "custompad5"
                    sCommand = "delete from scurrent_m" & sLayer
                    .CommandText = sCommand
                    .ExecuteNonQuery()
                    sCommand = "insert into scurrent_m" & sLayer & " select * from xcustom_m" & sLayer & " where pname=" & sqtncm(smode)
                    .CommandText = sCommand
                    .ExecuteNonQuery()

                End With
            End Using
        Catch e As Exception
            ' Any failing statement stops the remaining copies. Statements that already ran stay
            ' applied, since no transaction is opened here.
            MsgBox("Error Occurs during [Set FabPanel Item] !" & vbLf & "Message :" & e.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Releases the form's connection however the dialog is closed.
    ''' </summary>
    Private Sub FrmSetJob_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dbcn.State = ConnectionState.Open Then dbcn.Close()
        dbcn.Dispose()
    End Sub
    ''' <summary>
    ''' Sets up images and captions, opens the database connection, then fills the dialog in a fixed
    ''' order: outline size, signal count, available layer kinds, and finally saved values.
    ''' </summary>
    Private Sub FrmSetJob_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sbtn = ""
        Me.Icon = My.Resources.GC_Logo
        btngo.Image = My.Resources.btngo
        btnnext.Image = My.Resources._next
        btnback.Image = My.Resources.back
        If _bEng = False Then
            lblmain.Text = "執行模式 - " & IIf(_spanelmode = "default", "預設數據", _spanelmode)
        End If
        ' If the connection cannot be created, the rest of the setup is skipped, so no design
        ' values or saved values are loaded.
        If MDL_CreateDBConnection(dbcn, Me.Text) = False Then Exit Sub
        If _bEng = False Then
            Me.Text = MDL_GetProgramString("dlgsetjob_caption")
            lbllayercount.Text = MDL_GetProgramString("dlgsetjob_lbllayercount")
            lbloname.Text = MDL_GetProgramString("dlgsetjob_lbloname")
            lblunit.Text = MDL_GetProgramString("dlgsetjob_lblunit")
            lblpx.Text = MDL_GetProgramString("dlgsetjob_lblpx")
            lblbx.Text = MDL_GetProgramString("dlgsetjob_lblbx")
            btngetpx.Text = MDL_GetProgramString("dlgsetjob_btngetpx")
            btnsetbedsize.Text = MDL_GetProgramString("dlgsetjob_btnsetbedsize")
            lbllayer.Text = MDL_GetProgramString("dlgsetjob_lbllayer")
            chkdrl.Text = MDL_GetProgramString(Strings_LayerKind.Drill)
            chkmap.Text = MDL_GetProgramString(Strings_LayerKind.Map)
            chkinner.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
            chkouter.Text = MDL_GetProgramString(Strings_LayerKind.Out)
            chkmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
            chksilk.Text = MDL_GetProgramString(Strings_LayerKind.Silk)
            chksai.Text = MDL_GetProgramString(Strings_LayerKind.Sai)
        End If
        sbtn = ""
        ' SetDialogValue runs last so that saved values replace the extents read here, and it
        ' needs the connection opened above.
        SetPanelSize() '直接取得Job的XY Size,和他所在的Outline layer
        GetSignalLayerCount()
        GetEachLayerKind()
        SetDialogValue()

    End Sub
    Private Sub btngetpx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btngetpx.Click
        SetPanelSize() '直接取得Job的XY Size,和他所在的Outline layer
    End Sub

    ''' <summary>
    ''' Sets the bed size to the panel size plus a margin chosen in FrmSetBedSize, using the margin
    ''' pair that matches the signal layer count.
    ''' </summary>
    Private Sub btnsetbedsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetbedsize.Click
        Dim ipanelsizeunit As Integer
        Dim frmBedSize As FrmSetBedSize
        Dim dpx, dpy, dbx, dby As Double

        If txtpx.Text = "" Or txtpy.Text = "" Then
            MsgBox(MDL_GetProgramString("msgsetjob_emptypx"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Message")
            Exit Sub
        End If

        frmBedSize = New FrmSetBedSize

        If frmBedSize.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Counts of 1, 2, 4 and 6 or more pick a margin pair. Any other count, such as 0, 3 or
            ' 5, leaves both margins at 0, so the bed equals the panel.
            Select Case _isignalcount
                Case 1 : dbx = frmBedSize.GetBx1Value : dby = frmBedSize.GetBy1Value
                Case 2 : dbx = frmBedSize.GetBx2Value : dby = frmBedSize.GetBy2Value
                Case 4 : dbx = frmBedSize.GetBx4Value : dby = frmBedSize.GetBy4Value
                Case Is >= 6 : dbx = frmBedSize.GetBx6Value : dby = frmBedSize.GetBy6Value
            End Select
            ipanelsizeunit = frmBedSize.GetBedSizeUnit
            ' Margins entered in a different unit are converted into the dialog's current unit
            ' before being added.
            If ipanelsizeunit <> dropunit.SelectedIndex Then
                dbx = Gf.ConvertUnits(dbx, ipanelsizeunit, dropunit.SelectedIndex)
                dby = Gf.ConvertUnits(dby, ipanelsizeunit, dropunit.SelectedIndex)
            End If

            dpx = CDbl(txtpx.Text)
            dpy = CDbl(txtpy.Text)

            ' For example, a panel X of 400 plus a margin of 100 gives a bed X of 500. The Double
            ' sum is converted to text on assignment.
            txtbx.Text = dpx + dbx
            txtby.Text = dpy + dby
        End If
        ' The child form is closed and disposed whether or not OK was chosen.
        frmBedSize.Close()
        frmBedSize.Dispose()

    End Sub
    ''' <summary>
    ''' After an order name is entered, opens the bed-size step only if both panel boxes are empty.
    ''' Because they are empty, that handler stops at its own check and shows its empty-size
    ''' message.
    ''' </summary>
    Private Sub txtoname_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtoname.LostFocus
        If txtoname.Text <> "" Then
            If txtpx.Text = "" And txtpy.Text = "" Then
                btnsetbedsize_Click(sender, New System.EventArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Validates the input, stores it and closes the modal dialog with OK. btnnext_Click does the
    ''' same with a different button name.
    ''' </summary>
    Private Sub btngo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btngo.Click
        If Me.CheckValue Then
            Me.CollectDialogValue()
            sbtn = "btngo"
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub btnnext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnext.Click
        If Me.CheckValue Then
            Me.CollectDialogValue()
            sbtn = "btnnext"
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Checks in order: order name, panel X/Y, bed X/Y, then at least one layer kind. It shows a
    ''' message and returns False at the first failure.
    ''' </summary>
    Private Function CheckValue() As Boolean
        Dim sMsgTitle, sinput, sMsg, sLayerKind As String
        Dim cscpt As Cls_ScriptTools
        sMsgTitle = MDL_GetProgramString("str_msgboxtitle")
        sinput = MDL_GetProgramString("str_pleaseinput")
        sMsg = MDL_GetProgramString("str_pleaseselect")
        sLayerKind = ""
        cscpt = New Cls_ScriptTools
        ' An empty name sets the result to False and falls through to the end without running the
        ' other checks.
        If txtoname.Text = "" Then
            MsgBox(MDL_GetProgramString("msgsetjob_emptyoname"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, sMsgTitle)
            CheckValue = False
        Else
            sLayerKind = MDL_GetProgramString("dlgsetjob_lblpx")
            If txtpx.Text = "" Or txtpy.Text = "" Then
                ' The prompt reuses the label caption with its last two characters removed.
                MsgBox(sinput & Microsoft.VisualBasic.Left(sLayerKind, Len(sLayerKind) - 2), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, sMsgTitle)
                CheckValue = False
                Exit Function
            Else
                If cscpt.CheckTextBox(txtpx, MyValueType.Ddouble, False, False, "", sLayerKind) <> MyValueType.Pass Then
                    CheckValue = False
                    Exit Function
                End If
                If cscpt.CheckTextBox(txtpy, MyValueType.Ddouble, False, False, "", sLayerKind) <> MyValueType.Pass Then
                    CheckValue = False
                    Exit Function
                End If
            End If

            sLayerKind = MDL_GetProgramString("dlgsetjob_lblbx")
            If txtbx.Text = "" Or txtby.Text = "" Then
                MsgBox(sinput & Microsoft.VisualBasic.Left(sLayerKind, Len(sLayerKind) - 2), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, sMsgTitle)
                CheckValue = False
                Exit Function
            Else
                If cscpt.CheckTextBox(txtbx, MyValueType.Ddouble, False, False, "", sLayerKind) <> MyValueType.Pass Then
                    CheckValue = False
                    Exit Function
                End If
                If cscpt.CheckTextBox(txtby, MyValueType.Ddouble, False, False, "", sLayerKind) <> MyValueType.Pass Then
                    CheckValue = False
                    Exit Function
                End If
            End If

            ' Every layer-kind box is unchecked, so there would be nothing to panelise.
            If (Not chkdrl.Checked And Not chkmap.Checked And Not chkinner.Checked And Not chkouter.Checked And Not chkmask.Checked And Not chksilk.Checked And Not chksai.Checked) Then
                If bIsEng Then
                    sLayerKind = "No layers selected for panelisation" : sMsgTitle = "Warning"
                Else
                    sLayerKind = MDL_GetProgramString("str_pleaseselect") & MDL_GetProgramString("str_runlayer")
                End If
                MsgBox(sLayerKind & " !", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, sMsgTitle)
                Return False
            End If

            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns OK without validating or saving. The caller must read getbtn to see that Back was
    ''' chosen.
    ''' </summary>
    Private Sub btnback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnback.Click
        sbtn = "btnback"
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Converts the four size boxes from the previous unit (_iunit) to the newly selected one, and
    ''' keeps the global unit in step.
    ''' </summary>
    Private Sub dropunit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dropunit.SelectedIndexChanged
        ' Stops when nothing changed, including the re-entry caused by the revert in the Catch
        ' block below.
        If dropunit.SelectedIndex = _iunit Then Exit Sub
        Dim spx As String = txtpx.Text, spy As String = txtpy.Text
        Dim sbx As String = txtbx.Text, sby As String = txtby.Text
        Try
            If spx <> "" Then
                spx = Gf.ConvertUnits(CDbl(spx), _iunit, dropunit.SelectedIndex)
            End If
            If spy <> "" Then
                spy = Gf.ConvertUnits(CDbl(spy), _iunit, dropunit.SelectedIndex)
            End If
            If sbx <> "" Then
                sbx = Gf.ConvertUnits(CDbl(sbx), _iunit, dropunit.SelectedIndex)
            End If
            If sby <> "" Then
                sby = Gf.ConvertUnits(CDbl(sby), _iunit, dropunit.SelectedIndex)
            End If
            txtpx.Text = spx
            txtpy.Text = spy
            txtbx.Text = sbx
            txtby.Text = sby
        Catch ex As Exception
            ' If any box holds non-numeric text, the selection goes back to the old unit and none
            ' of the boxes is changed.
            dropunit.SelectedIndex = _iunit
            Exit Sub
        End Try

        _iunit = dropunit.SelectedIndex
        Globals.GCBUNITS = dropunit.SelectedIndex
    End Sub

    ''' <summary>
    ''' Copies the dialog into DLGV_JobInfo and the global unit, then writes the same values to the
    ''' actionvalue row for the current job.
    ''' </summary>
    Private Sub CollectDialogValue()
        'Put the processing information in our dialog info (DLGV_JobInfo) structure...
        DLGV_JobInfo.ono = txtoname.Text
        DLGV_JobInfo.unit = dropunit.SelectedIndex
        Globals.GCBUNITS = dropunit.SelectedIndex

        DLGV_JobInfo.px.Value = txtpx.Text
        DLGV_JobInfo.py.Value = txtpy.Text

        DLGV_JobInfo.bedx.Value = txtbx.Text
        DLGV_JobInfo.bedy.Value = txtby.Text

        DLGV_JobInfo.chkdrill = chkdrl.Checked
        DLGV_JobInfo.chkmap = chkmap.Checked
        DLGV_JobInfo.chkinn = chkinner.Checked
        DLGV_JobInfo.chkout = chkouter.Checked
        DLGV_JobInfo.chkmask = chkmask.Checked
        DLGV_JobInfo.chksilk = chksilk.Checked
        DLGV_JobInfo.chksai = chksai.Checked
        DLGV_JobInfo.panelmode = _spanelmode
        DLGV_JobInfo.signalcount = droplayer.Text
        Try
            Using cmd As New OleDbCommand
                With cmd
                    .Connection = dbcn
                    'Add the panelisation values to the actionvalue table
                    If bfirstrun Then
                        ' A first run inserts a new row keyed by the job name, with irk set to 0.
                        ' The check-box states are written as their Boolean text.
                        .CommandText = "insert into actionvalue(actionname,pname,oname,layernum,iunit,panelx,panely,bedx,bedy,irk,rundrill,runmap,runinn,runout,runmask,runsilk,runsai) " & _
                        "values(" & _
                        sqtcoma(_scurgwkname) & _
                        sqtcoma(_spanelmode) & _
                        sqtcoma(UCase(txtoname.Text)) & _
                        CStr(_isignalcount) & "," & _
                        dropunit.SelectedIndex & "," & _
                        sqnumcm(CDbl(txtpx.Text)) & _
                        sqnumcm(CDbl(txtpy.Text)) & _
                        sqnumcm(CDbl(txtbx.Text)) & _
                        sqnumcm(CDbl(txtby.Text)) & _
                        CStr(0) & "," & _
                        CStr(chkdrl.Checked) & "," & _
                        CStr(chkmap.Checked) & "," & _
                        CStr(chkinner.Checked) & "," & _
                        CStr(chkouter.Checked) & "," & _
                        CStr(chkmask.Checked) & "," & _
                        CStr(chksilk.Checked) & "," & _
                        CStr(chksai.Checked) & ")"
                    Else
                        ' An empty panel mode is saved as "default", and DLGV_JobInfo is changed
                        ' to match.
                        If _spanelmode = "" Then _spanelmode = "default" : DLGV_JobInfo.panelmode = _spanelmode
                        .CommandText = "update actionvalue set " & _
                        "pname=" & sqtcoma(_spanelmode) & _
                        "oname=" & sqtcoma(UCase(txtoname.Text)) & _
                        "layernum=" & CStr(_isignalcount) & "," & _
                        "iunit=" & CStr(dropunit.SelectedIndex) & "," & _
                        "panelx=" & sqnumcm(CDbl(txtpx.Text)) & _
                        "panely=" & sqnumcm(CDbl(txtpy.Text)) & _
                        "bedx=" & sqnumcm(CDbl(txtbx.Text)) & _
                        "bedy=" & sqnumcm(CDbl(txtby.Text)) & _
                        "rundrill=" & CStr(chkdrl.Checked) & "," & _
                        "runmap=" & CStr(chkmap.Checked) & "," & _
                        "runinn=" & CStr(chkinner.Checked) & "," & _
                        "runout=" & CStr(chkouter.Checked) & "," & _
                        "runmask=" & CStr(chkmask.Checked) & "," & _
                        "runsilk=" & CStr(chksilk.Checked) & "," & _
                        "runsai=" & CStr(chksai.Checked) & _
                        " where actionname=" & sqtncm(_scurgwkname)
                    End If
                    ' The insert or update above runs before the margin update, which needs the
                    ' row to exist.
                    .ExecuteNonQuery()

                    With New DLGV_JobInfo
                        .pwleft.Value = 0.0# + (.bedx.Value - .px.Value) / 2
                        .pwdown.Value = 0.0# + (.bedy.Value - .py.Value) / 2
                        .pwright.Value = .bedx.Value - (0.0# + .px.Value + .pwleft.Value)
                        .pwup.Value = .bedy.Value - (0.0# + .py.Value + .pwdown.Value)
                    End With
                    ' Writes the four side margins, read from DLGV_JobInfo, onto the same job row.
                    .CommandText = "update actionvalue set " & _
                    "plw=" & sqnumcm(DLGV_JobInfo.pwleft.Value) & _
                    "pdw=" & sqnumcm(DLGV_JobInfo.pwdown.Value) & _
                    "prw=" & sqnumcm(DLGV_JobInfo.pwright.Value) & _
                    "puw=" & sqnum(DLGV_JobInfo.pwup.Value) & _
                    " where actionname=" & sqtncm(_scurgwkname)
                    .ExecuteNonQuery()
                End With
            End Using

        Catch ex As Exception
            ' Save errors are only reported here. The calling button handler still records its
            ' button name and closes the dialog with OK.
            MsgBox("Error ocurrs during saving job info !" & vbLf & "Message : " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try

    End Sub


End Class
