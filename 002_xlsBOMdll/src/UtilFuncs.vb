''' <summary>
''' ユーティリティ関数の集合
''' 
''' </summary>
''' <remarks></remarks>
Module UtilFuncs

    ''' <summary>
    ''' 文字列が数字（0～9）だけで構成されているかを判定する
    ''' </summary>
    ''' <param name="text">判定する文字列</param>
    ''' <returns>数字だけなら True</returns>
    ''' <remarks></remarks>
    Public Function IsDigitStr(ByRef Text As String) As Boolean
        Dim i As Integer, intCntr As Integer, intPos As Short
        Dim strTemp As String
        Dim strBase As String = "0123456789"
        Dim result As Boolean

        result = True

        ' An empty string never enters the loop, so it returns True.
        intCntr = Len(Text)

        For i = 1 To intCntr Step 1
            strTemp = Mid(Text, i, 1)
            intPos = InStr(strBase, strTemp)

            If intPos = 0 Or IsDBNull(intPos) Then
                result = False
                ' Setting i past the end stops the loop at the first non-digit.
                i = intCntr + 1
            End If
        Next i

        Return result
    End Function

    ''' <summary>
    ''' 閉じるボタンを無効化する
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DisableCloseButton(ByRef frm As System.Windows.Forms.Form) As Boolean
        Dim lngReturn As Integer
        Dim lngHwnd As Integer
        Dim ReturnValue As Integer

        ' user32's system menu calls (GetSystemMenu/RemoveMenu) fail under Mono: the managed
        ' equivalent takes the window's Close button away.
        frm.ControlBox = False
        Return True

    End Function  '戻り値：成功→True、失敗→False

    Private Const MF_BYPOSITION = &H400
    Private Declare Function GetSystemMenu Lib "user32" _
        (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer
    Private Declare Function RemoveMenu Lib "user32" _
        (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
End Module
