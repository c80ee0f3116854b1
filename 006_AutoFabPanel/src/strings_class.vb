''' <summary>
''' Groups shared string keys into three classes: layer kinds, confirmation and error messages, and
''' item kinds. Each field is Public Shared and writable, so a reassignment anywhere changes it for
''' every caller.
''' </summary>
Public Class Strings_LayerKind
    Public Shared Drill As String = "dlgsetjob_chkdrl"
    Public Shared Map As String = "dlgsetjob_chkmap"
    Public Shared Inn As String = "dlgsetjob_chkinner"
    Public Shared Out As String = "dlgsetjob_chkouter"
    Public Shared Mask As String = "dlgsetjob_chkmask"
    Public Shared Silk As String = "dlgsetjob_chksilk"
    Public Shared Sai As String = "dlgsetjob_chksai"
End Class

''' <summary>
''' Prefixes are mixed: AskConfirm holds a str_ key while the other two hold msg_ keys.
''' </summary>
Public Class Strings_Messages
    Public Shared AskConfirm As String = "str_askconfirm"
    Public Shared ErrorOccur As String = "msg_erroccur"
    Public Shared SetFontHeight As String = "msg_setfontheight"
End Class

''' <summary>
''' Several keys do not echo their field names, e.g. phensi holds "str_hasl", sameloc
''' "str_kind_donut", Font2 "str_kind_markup" and CutHole "str_sectionhole", so trace them by value.
''' </summary>
Public Class Strings_ItemKind
    Public Shared bed As String = "str_bed"
    Public Shared pin As String = "str_kind_pinhole"
    Public Shared alignhole As String = "str_kind_alignhole"
    Public Shared tg As String = "str_tghole"
    Public Shared mao As String = "str_maohole"
    Public Shared phensi As String = "str_hasl"
    Public Shared IB As String = "str_ib"
    Public Shared CheckBrokeHole As String = "str_checkhole"
    Public Shared JobNo As String = "str_kind_jobno"
    Public Shared LC As String = "str_kind_lcorner"
    Public Shared sameloc As String = "str_kind_donut"
    Public Shared CCD As String = "str_kind_ccd"
    Public Shared customize As String = "str_kind_customize"
    Public Shared machinefdc As String = "str_kind_machinefdc"
    Public Shared printfdc As String = "str_kind_printfdc"
    Public Shared LineWgap As String = "str_kind_wgap"
    Public Shared CuArea As String = "str_kind_cuarea"
    Public Shared LayerRatio As String = "str_kind_layerratio"
    Public Shared Font2 As String = "str_kind_markup"
    Public Shared LayerNo As String = "str_kind_layerno"
    Public Shared CutHole As String = "str_sectionhole"
    Public Shared Process As String = "str_kind_process"
    Public Shared CheckLine As String = "str_kind_checkline"
    Public Shared MaskColor As String = "str_kind_mcolor"
    Public Shared SilkColor As String = "str_kind_scolor"
    Public Shared CustomPad As String = "str_kind_cpad"
End Class
