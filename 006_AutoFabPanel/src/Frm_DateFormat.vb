' Lets the user pick one of three date formats from a list, preselecting the index passed in
' through FormatIndex.
Option Explicit On 

Public Class Frm_DateFormat
    Dim bEng As Boolean
    Dim _ifmtindex As Integer
    ''' <summary>
    ''' The setter only seeds the selection applied at load; the getter returns the list's current
    ''' selection instead.
    ''' </summary>
    Public Property FormatIndex() As Integer
        Set(ByVal value As Integer)
            _ifmtindex = value
        End Set
        Get
            Return lst.SelectedIndex
        End Get
    End Property

    Private Sub ListFormat()
        bEng = GP.bIsEng
        If bEng = True Then
            Me.Text = "Select Date Format"
        End If
        ' The order is fixed: 0 is dd/mm/yyyy, 1 is yyyy/mm/dd, 2 is week cycle. A seeded index
        ' outside -1 to 2 makes the selection throw.
        lst.Items.Add("dd/mm/yyyy")
        lst.Items.Add("yyyy/mm/dd")
        If bEng = True Then
            lst.Items.Add("week cycle")
        Else
            lst.Items.Add("周期")
        End If
        lst.SelectedIndex = _ifmtindex
    End Sub
    Private Sub Frm_DateFormat_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        bEng = MDL_IsEngLang()
        ListFormat()
    End Sub

    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
