''' <summary>
''' Builds a two-column grid that pairs each physical layer of type COMP with side BOTH with a
''' markup text, and lets the caller read the texts back. The Set button rebuilds the rows from the
''' default text box and counts them in iinncount. RowCount and IsUseMultiTextValue report that
''' count. GetSetNameValue reads one row's text. Change Text overwrites the text on the selected
''' rows, and Exit closes the form with OK whatever the grid holds.
''' </summary>
Public Class Frm_SetFont2_inner
    Private iinncount As Integer = 0
    Private Class Struct_LayerName
        Public Property ipl As Integer
        Public Property PlName As String
        Public Property SetName As String
        ''' <summary>
        ''' Builds the grid label as P, the layer index, a space and the quoted layer name. For
        ''' example, ipl 3 and PlName IN1 give P3 "IN1".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "P" & CStr(ipl) & " " & Chr(34) & PlName & Chr(34)
        End Function
    End Class
    Private _bEng As Boolean
    ''' <summary>
    ''' Must be set before the form loads, because the Load handler reads _bEng to pick English
    ''' captions.
    ''' </summary>
    Public WriteOnly Property IsEngLang As Boolean
        Set(value As Boolean)
            _bEng = value
        End Set
    End Property

    Public ReadOnly Property IsUseMultiTextValue As Boolean
        Get
            Return iinncount > 0
        End Get
    End Property
    Public ReadOnly Property RowCount As Integer
        Get
            Return iinncount
        End Get
    End Property
    ''' <summary>
    ''' irow is a zero-based grid row index, and the text comes from column 1, the markup-text
    ''' column.
    ''' </summary>
    Public Function GetSetNameValue(irow As Integer) As String
        Return dgv(1, irow).Value.ToString
    End Function
    Private Sub SetColumn()
        With dgv
            .RowHeadersWidth = 23
            .Columns.Clear()
            .Columns.Add("lname", "圖層名稱")
            .Columns.Add("setname", "標註文字")
            For Each mycol As DataGridViewColumn In dgv.Columns
                mycol.SortMode = DataGridViewColumnSortMode.NotSortable
                Select Case mycol.Name
                    Case "lname"
                        ' The layer column takes 40% of the grid width and the text column 59%.
                        mycol.Width = dgv.Width * 0.4
                    Case Else
                        mycol.Width = dgv.Width * 0.59
                End Select
                mycol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Next
            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The layer-name column is read-only, so only the text column can be edited in place.
            dgv.Columns(0).ReadOnly = True

        End With
    End Sub
    Private Sub FrmSetFont2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If _bEng Then
            Me.Text = "Inner Layer Markup"
            lbldefault.Text = "Default Text"
            btnset.Text = "Set"
            btnchangetextvalue.Text = "Change Text"
            btnexit.Text = "Exit"
        Else : Me.Text = "內層文字設定"
        End If
        SetColumn()

    End Sub

    Private Sub btnset_Click(sender As Object, e As EventArgs) Handles btnset.Click
        Dim pofflayers As WeldeNor.EPhysicalLayers = New WeldeNor.EPhysicalLayers
        Dim poffLayer As WeldeNor.EPhysicalLayer = New WeldeNor.EPhysicalLayer
        Dim struct_lnam As Struct_LayerName

        ' An empty default text shows a message and keeps the existing rows and count.
        If txttext.Text = "" Then
            MsgBox("請輸入文字內容 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        dgv.Rows.Clear()
        ' The count is reset together with the rows, so RowCount always matches the rows this
        ' rebuild adds.
        iinncount = 0
        ' Physical layers are indexed from 1, and that index is what the P number in each label
        ' shows.
        For i = 1 To pofflayers.NLayers
            poffLayer = pofflayers.Item(i)
            If poffLayer.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_TYPE_COMP And poffLayer.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOTH Then
                struct_lnam = New Struct_LayerName
                struct_lnam.ipl = i
                struct_lnam.PlName = poffLayer.Name
                struct_lnam.SetName = txttext.Text
                dgv.Rows.Add(struct_lnam.ToString, struct_lnam.SetName)
                iinncount += 1
            End If
        Next
    End Sub

    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnchangetextvalue_Click(sender As Object, e As EventArgs) Handles btnchangetextvalue.Click
        Dim sstr As String = ""
        If dgv.SelectedRows.Count = 0 Then
            MsgBox("請選擇要修改的層別 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        sstr = InputBox("請輸入文字內容", "文字內容", txttext.Text, -1, -1)
        ' InputBox returns an empty string on cancel, so an empty answer leaves the selected rows
        ' unchanged.
        If sstr <> "" Then
            For Each myrow As DataGridViewRow In dgv.SelectedRows
                dgv(1, myrow.Index).Value = sstr
            Next
        End If

    End Sub
End Class
