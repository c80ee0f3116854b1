''' <summary>
''' Two shared string keys for the bar settings, keepout and margin.
''' </summary>
Public Class StringsDLGSetBar
    Public Shared keepout As String = "str_setbar_keepout"
    Public Shared margin As String = "str_setbar_margin"
End Class
