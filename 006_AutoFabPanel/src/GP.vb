''' <summary>
''' Shared settings: an English-text flag and two folder paths, empty by default.
''' </summary>
Public Module GP
    Public bIsEng As Boolean = True
    Public sWorkFolder As String = ""
    Public sParentFolder As String = ""
End Module
