' Presents the program's main choice dialog, with one radio option per action and labels loaded
' from the program string table. On OK the checked option's control Name is stored and exposed
' through getaction. The caller compares that value with the OptName_* functions rather than
' reaching the controls directly. Choosing the record option first opens a nested record picker,
' and the chosen record name is then available from GetRecordUsed. The caller can disable the
' same-as-last and customize options through the write-only properties before showing the form.
Imports GCApp.Common

Public Class FrmMain
    ''' <summary>
    ''' Empty until OK is pressed; then holds the Name of the option that was checked.
    ''' </summary>
    Private sbtn As String
    Private beng As Boolean
    Private Const sTable As String = "AutoFabPanel" ' this material type
    ''' <summary>
    ''' Filled only when the record option completes with OK in the nested picker.
    ''' </summary>
    Private sRCused As String = ""

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal beng As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property Caption() As String
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public WriteOnly Property IsEnglish() As Boolean
        Set(ByVal value As Boolean)
            beng = value
        End Set
    End Property

    Public WriteOnly Property optsamelastEnabled() As Boolean
        Set(ByVal value As Boolean)
            optsamelast.Enabled = value
        End Set
    End Property

    Public WriteOnly Property optcustomizeEnabled() As Boolean
        Set(ByVal value As Boolean)
            optcustomize.Enabled = value
        End Set
    End Property


    Public ReadOnly Property getaction As String
        Get
            Return sbtn
        End Get
    End Property

    ''' <summary>
    ''' These accessors give the caller the exact strings that getaction may return, so the
    ''' comparison stays correct if a control is renamed.
    ''' </summary>
    Public Function OptName_Record() As String
        Return optrecord.Name
    End Function

    Public Function OptName_Default() As String
        Return optdefault.Name
    End Function

    Public Function OptName_SameLast() As String
        Return optsamelast.Name
    End Function

    Public Function OptName_Customize() As String
        Return optcustomize.Name
    End Function

    Public Function OptName_ManualItem() As String
        Return optmanual.Name
    End Function

    Public Function OptName_EditPanel() As String
        Return optedit.Name
    End Function

    Public Function OptName_DelPanel() As String
        Return optdel.Name
    End Function

    Public Function GetRecordUsed() As String
        Return sRCused
    End Function

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sRTN As String

        sRTN = LCase(MDL_GetCurPath())

        Me.Icon = My.Resources.GC_Logo

        btnok.Image = My.Resources.btngo

        ' working folder
        ToolStripStatusLabel1.Text = "Work folder: " & GP.sWorkFolder

        ' Each caption is looked up by key in the program string table, so displayed text follows
        ' that table rather than the designer.
        Me.Text = MDL_GetProgramString("str_myname")
        lblmain.Text = MDL_GetProgramString("dlgmain_lblmain")

        optrecord.Text = MDL_GetProgramString("dlgmain_optrecord")
        optdefault.Text = MDL_GetProgramString("dlgmain_optdefault")
        optsamelast.Text = MDL_GetProgramString("dlgmain_optsamelast")
        optcustomize.Text = MDL_GetProgramString("dlgmain_optcustomize")
        optmanual.Text = MDL_GetProgramString("dlgmain_optmanual")
        optedit.Text = MDL_GetProgramString("dlgmain_optedit")
        optdel.Text = MDL_GetProgramString("dlgmain_optdel")


        ' CHT version
        ToolStripStatusLabel1.Text = "工作文件夾: " & GP.sWorkFolder

        btnok.Image = My.Resources.btnrun4
        ' Reset so that closing without OK leaves getaction empty.
        sbtn = ""
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        'Actions: "Manual Panel", "Panel record", "Default", "Edit Panel"

        Dim bChecked As Boolean = True
        ' Select Case True runs the first Case whose Checked is True, in the order listed; if none
        ' is checked, sbtn stays empty but the dialog still returns OK.
        Select Case bChecked
            Case optrecord.Checked
                ' "Panel record"：打開自定義選項紀錄窗體
                Me.Hide()
                Dim obj As New Frm_GetCustomRecord
                If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
                    sRCused = obj.GetRecordName
                    sbtn = optrecord.Name
                Else
                    Me.Show()
                    Exit Sub
                End If
            Case optdefault.Checked
                sbtn = optdefault.Name
            Case optsamelast.Checked
                sbtn = optsamelast.Name
            Case optmanual.Checked
                sbtn = optmanual.Name
            Case optcustomize.Checked
                sbtn = optcustomize.Name
            Case optedit.Checked
                sbtn = optedit.Name
            Case optdel.Checked
                sbtn = optdel.Name
        End Select

        ' Setting DialogResult closes the modal form; the caller then reads getaction.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The browser is seeded only when the text names an existing folder; otherwise it opens at
        ' its own default, and the chosen path is written back only on OK.
        If Not String.IsNullOrEmpty(tbWorkFolder.Text) Then
            If System.IO.Directory.Exists(tbWorkFolder.Text) Then
                FolderBrowserDialog1.SelectedPath = tbWorkFolder.Text
            End If
        End If

        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            tbWorkFolder.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub
End Class
