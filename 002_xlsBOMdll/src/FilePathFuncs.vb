' Splits path strings into directory, file name and extension, adds or removes a trailing
' directory separator, strips surrounding quotes, and tests whether a file can be opened for
' reading. Backslash and forward slash are both accepted as directory separators. BaseName is
' built on SeparatePathAndFileName. FileExists calls strUnQuoteString first, so quoted paths are
' accepted. The optional ByRef outputs are written only on the paths that assign them.
Option Strict Off
Option Explicit On
Module FilePathFuncs
    
	Public Const gstrSEP_DIR As String = "\"
    Public Const gstrAT As String = "@"
    Public Const gstrSEP_DRIVE As String = ":"
	Public Const gstrSEP_DIRALT As String = "/"
	Public Const gstrSEP_EXT As String = "."
	Public Const gstrSEP_URLDIR As String = "/"
    Public Const gstrSEP_UNDERSCORE As String = "_"
    Public Const gstrQUOTE As String = Chr(34)
    
    '************************************************************************
    Public Function Extension(ByVal strFileName As String) As String
        Dim intDelimiter As Short
        Dim intDirDelimiter As Short

        Extension = vbNullString

        ' The last dot counts as the extension start only if no slash follows it; for example,
        ' "C:\a.b\file" gives an empty result, while "book.xls" gives "xls".
        intDelimiter = InStrRev(strFileName, gstrSEP_EXT)

        If intDelimiter > 0 Then
            intDirDelimiter = InStr(intDelimiter + 1, strFileName, "\")

            If intDirDelimiter = 0 Then
                intDirDelimiter = InStr(intDelimiter + 1, strFileName, "/")

                If intDirDelimiter = 0 Then
                    Extension = Right(strFileName, Len(strFileName) - intDelimiter)
                End If
            End If
        End If

    End Function
    '************************************************************************
    Public Function BaseName(ByRef sPathAndFile As String) As String
        Dim sFile As String

        ' Only the file-name output is requested; the path part is discarded.
        SeparatePathAndFileName(sPathAndFile, , sFile)

        BaseName = sFile
    End Function
    '************************************************************************
    Public Sub SeparateFileAndExtName(ByRef FullFileName As String, Optional ByRef FileNameOnly As String = "", Optional ByRef FileExt As String = "")
        Dim ExtPosition As Integer
        Dim FirstExtPosition As Integer
        ExtPosition = InStr(FullFileName, gstrSEP_EXT)
        FirstExtPosition = InStrRev(FullFileName, gstrSEP_EXT)
        ' The outputs are written only when the name contains exactly one dot; "a.b.c" has its
        ' first dot at 2 and its last at 4, so the caller's values are left unchanged.
        If ExtPosition > 0 And ExtPosition = FirstExtPosition Then
            FileNameOnly = Left(FullFileName, ExtPosition - 1)
            FileExt = Right(FullFileName, Len(FullFileName) - FirstExtPosition)
        End If
    End Sub
    '************************************************************************
    Public Sub SeparatePathAndFileName(ByRef FullPath As String, Optional ByRef Path As String = "", Optional ByRef FileName As String = "")

        Dim CharPos As Integer
        Dim CharPosNext As Integer
        Dim FoundDrv As Boolean

        CharPos = InStrRev(FullPath, gstrSEP_DIR)
        CharPosNext = InStrRev(FullPath, gstrSEP_DIRALT)
        ' Takes the rightmost separator of either kind.
        If CharPosNext > CharPos Then CharPos = CharPosNext

        CharPosNext = InStrRev(FullPath, gstrSEP_DRIVE)

        ' A colon wins only when it is right of every slash, and it is then kept in Path;
        ' "C:file.txt" gives Path "C:" and FileName "file.txt".
        If CharPosNext > CharPos Then CharPos = CharPosNext : FoundDrv = True

        If CharPos = 0 Then
            ' With no separator at all, the path falls back to the current directory.
            Path = CurDir()
            FileName = FullPath
        Else
            If FoundDrv Then
                Path = Left(FullPath, CharPos)
            Else
                ' A slash is dropped from Path, so "C:\dir\f.xls" gives "C:\dir".
                Path = Left(FullPath, CharPos - 1)
            End If
            FileName = Mid(FullPath, CharPos + 1)
        End If

    End Sub
    '************************************************************************
    Public Sub AddDirSep(ByRef strPathName As String)
        ' Trailing spaces are trimmed first, so "C:\dir " becomes "C:\dir\".
        strPathName = RTrim(strPathName)
        If Right(strPathName, Len(gstrSEP_DIRALT)) <> gstrSEP_DIRALT Then
            If Right(strPathName, Len(gstrSEP_DIR)) <> gstrSEP_DIR Then
                strPathName = strPathName & gstrSEP_DIR
            End If
        End If
    End Sub
    '************************************************************************
    Public Sub RemoveDirSep(ByRef strPathName As String)
        Dim s As String

        s = Right(strPathName, 1)

        ' Removes a single trailing separator only; an empty string is left as it is.
        If s = gstrSEP_DIR Or s = gstrSEP_DIRALT Then
            strPathName = Left(strPathName, Len(strPathName) - 1)
        End If
    End Sub
    '************************************************************************
    Public Function FileExists(ByVal strPathName As String) As Boolean
        'Returns FALSE if the passed strPathName is a directory.  A trailing
        'backslash is removed first.  It returns TRUE if strPathName is a file.
        'I.e. the file and path exist and you have rights to open it.

        Dim intFileNumber As Short

        ' Errors from the open and close are suppressed, so the result depends only on whether the
        ' open succeeded.
        On Error Resume Next

        strPathName = strUnQuoteString(strPathName)

        ' Only a trailing backslash is removed; a trailing forward slash stays.
        If Right(strPathName, 1) = gstrSEP_DIR Then
            strPathName = Left(strPathName, Len(strPathName) - 1)
        End If

        intFileNumber = FreeFile()
        FileOpen(intFileNumber, strPathName, OpenMode.Input)
        FileExists = Err.Number = 0
        FileClose(intFileNumber)
        ' Clears the suppressed error so it does not reach the caller's Err object.
        Err.Clear()

    End Function
    '************************************************************************
	Public Function strUnQuoteString(ByVal strQuotedString As String) As String
        'Takes a string with leading and trailing quotes
        'and returns same with the quotes stripped.
        
		'Strip leading and trailing spaces.
        strQuotedString = Trim(strQuotedString)
        
        ' Quotes are removed only when both the first and last characters are quotes.
        If Mid(strQuotedString, 1, 1) = gstrQUOTE Then
            If Right(strQuotedString, 1) = gstrQUOTE Then
                strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If

        strUnQuoteString = strQuotedString

	End Function
End Module
