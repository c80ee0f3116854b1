Imports System.Reflection

''' <summary>
''' Drives the modal dialog by its controls from a timer on the thread that shows it. Each step
''' runs once a visible form of the named type is open and its ready check passes (the newest such
''' form). A step is posted to the form's queue, not run inside the tick (Mono's timer does not
''' tick while its handler is busy), so a step that opens a message box blocks there while the
''' next tick runs the next step against that box. A step that throws closes its form and the
''' run throws that exception. After 20 s every open form is closed, so a test
''' fails instead of waiting on a user.
''' </summary>
Friend Module Ui

    Friend Class UiStep
        Public FormType As String
        Public Act As Action(Of Form)
        Public Ready As Func(Of Form, Boolean)
    End Class

    Public Function [On](formType As String, act As Action(Of Form), Optional ready As Func(Of Form, Boolean) = Nothing) As UiStep
        Return New UiStep With {.FormType = formType, .Act = act, .Ready = ready}
    End Function

    ''' <summary>A step on the BOM dialog once it shows the workbook (DocumentCompleted has run).</summary>
    Public Function OnBom(act As Action(Of Form)) As UiStep
        Return [On]("FrmExtractBOM", act, Function(f) f.Get(Of Label)("lblExcelFileName").Text.Contains(Path.DirectorySeparatorChar))
    End Function

    ''' <summary>Closes the open message box, handing its text to seen.</summary>
    Public Function OnMessage(seen As Action(Of String)) As UiStep
        Return [On]("MessageBoxForm", Sub(box)
                                          seen(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                          box.Close()
                                      End Sub)
    End Function

    Public Function Run(Of T)(modal As Func(Of T), ParamArray steps() As UiStep) As T
        Dim queue As New Queue(Of UiStep)(steps)
        Dim deadline As Date = Date.Now.AddSeconds(20)
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   If Date.Now > deadline Then
                                       For Each open As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                                           open.Close()
                                       Next
                                       Return
                                   End If
                                   If queue.Count = 0 Then Return
                                   Dim s As UiStep = queue.Peek()
                                   Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.GetType().Name = s.FormType AndAlso x.Visible)
                                   If f Is Nothing OrElse (s.Ready IsNot Nothing AndAlso Not s.Ready(f)) Then Return
                                   queue.Dequeue()
                                   f.BeginInvoke(New Action(Sub()
                                                                Try
                                                                    s.Act(f)
                                                                Catch ex As Exception
                                                                    If failure Is Nothing Then failure = ex
                                                                    f.Close()
                                                                End Try
                                                            End Sub))
                               End Sub
        timer.Start()
        Try
            Dim result As T = modal()
            If failure IsNot Nothing Then Throw New Exception("A step failed: " & failure.Message, failure)
            Return result
        Finally
            timer.Dispose()
        End Try
    End Function

    <Runtime.CompilerServices.Extension>
    Public Function [Get](Of T As Control)(f As Control, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Runtime.CompilerServices.Extension>
    Public Sub Press(f As Form, name As String)
        f.Get(Of Button)(name).PerformClick()
    End Sub

    ''' <summary>The grid the sheet view shows in place of Excel in the browser.</summary>
    <Runtime.CompilerServices.Extension>
    Public Function Sheet(f As Form) As DataGridView
        Return f.Get(Of Control)("WebBrowserXLS").Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>Selects one cell of the sheet (1-based row and column), as a click would.</summary>
    <Runtime.CompilerServices.Extension>
    Public Sub SelectCell(f As Form, row As Integer, col As Integer)
        f.Sheet().CurrentCell = f.Sheet()(col - 1, row - 1)
    End Sub

    ''' <summary>Selects whole rows by their headers, as a click and shift-click would.</summary>
    <Runtime.CompilerServices.Extension>
    Public Sub SelectRows(f As Form, first As Integer, last As Integer)
        Dim grid As DataGridView = f.Sheet()
        grid.ClearSelection()
        For r As Integer = first To last
            grid.Rows(r - 1).Selected = True
        Next
    End Sub

End Module
