''' <summary>
''' Keeps shared string fields for the panel tool: most hold keys that GetString forwards to
''' MDL_GetProgramString, while a few, such as the message title, the preview caption and the table
''' name, are plain text used as is. The fields are Public Shared and not ReadOnly, so a change made
''' anywhere is seen by every caller. Dispose only records that it ran, since the class owns nothing
''' to release.
''' </summary>
Public Class CLS_Strings
    Implements IDisposable

    'Application.Title Message
#Region "Application Strings"
    Public Shared str_myname As String = "str_myname"
    ''' <summary>
    ''' Typed Object rather than String, so callers receive it as Object and must convert it where a
    ''' String is needed.
    ''' </summary>
    Public Shared str_PanelMode_default As Object = "default"
    Public Shared tlt_msg As String = "Message"
#End Region

    'Runscript Messages
#Region "Messages....."
    Public Shared errmsg_dbnotfound As String = "errmsg_dbnotfound"
    Public Shared dlg_getcustompanelrc As String = "dlg_getcustompanelrc"

    Public Shared dlg_customrc_delrcname As String = "dlg_customrc_delrcname"
    Public Shared dlg_customrc_delrcvalue As String = "dlg_customrc_delrcvalue"
    Public Shared dlg_customrc_copyrc As String = "dlg_customrc_copyrc"
    ''' <summary>
    ''' The stored key differs from the field name, as do msg_SelectOneRC and str_notselectanyitem
    ''' below, so search by the value rather than the field name when tracing the text shown.
    ''' </summary>
    Public Shared dlg_customrc_notselectrecord As String = "msg_record_notselectrecord"
    Public Shared dlg_customrc_confirmdelrecord As String = "msg_record_confirmdelrecord"
    Public Shared dlg_customrc_delrecorderr As String = "dlg_customrc_delrecorderr"

    Public Shared str_pleaseselectdelete As String = "str_pleaseselectdelete"
    Public Shared msg_delpanel_removing As String = "msg_delpanel_removing"
    Public Shared msg_entry_dbconnectfail As String = "msg_entry_dbconnectfail"

    Public Shared msg_SelectOneRC As String = "msg_rcname_selectrcname"
    Public Shared msg_notfounddrllayer As String = "msg_notfounddrllayer"

    Public Shared str_redraw As String = "str_redraw"
    Public Shared str_RunThisItem As String = "str_runthisitem"
    Public Shared str_CurRunItem As String = "str_currunitem"
    Public Shared str_runlayer As String = "str_runlayer"
    Public Shared str_tempviewpl As String = "Panel Preview"
    Public Shared str_fabTableName As String = "Table_AutoFabPanel"
    Public Shared str_notfound As String = "str_notfound"
    Public Shared str_notselectanyitem As String = "notselectanyitem"

    Public Shared dlg_mmenu_loadrc As String = "dlg_mmenu_loadrc"
    Public Shared str_pleaseinput As String = "str_pleaseinput"
    Public Shared msg_selectAtLeast1Layer As String = "msg_selectatleastonelayer"
#End Region

#Region "GetProgramString"
    ''' <summary>
    ''' With beng True the program language is switched to English before the lookup, and nothing
    ''' here switches it back afterwards.
    ''' </summary>
    Public Function GetString(ByVal sstr As String, ByVal beng As Boolean) As String
        If beng Then SetProgramLang2Eng()
        GetString = MDL_GetProgramString(sstr)
    End Function
#End Region

#Region "IDisposable "
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
