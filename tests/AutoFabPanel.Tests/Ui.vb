Imports System.Reflection

''' <summary>
''' Drives modal dialogs by their controls from a timer on the thread that shows them. Each step
''' runs once a visible form of the named type is open (the newest such form); it is posted to the
''' form's queue, not run inside the tick, so a step that opens a message box blocks there while the
''' next tick runs the next step against that box. A step that throws closes its form and the run
''' throws that exception. After 20 s every open form is closed, so a test fails instead of waiting
''' on a user. Steps left over when the modal call returns are not run.
''' </summary>
Friend Module Ui

    Friend Class UiStep
        Public FormType As String
        Public Act As Action(Of Form)
    End Class

    Public Function [On](formType As String, act As Action(Of Form)) As UiStep
        Return New UiStep With {.FormType = formType, .Act = act}
    End Function

    ''' <summary>Closes the open message box, handing its text to seen.</summary>
    Public Function OnMessage(seen As Action(Of String)) As UiStep
        Return [On]("MessageBoxForm", Sub(box)
                                          seen(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                          box.Close()
                                      End Sub)
    End Function

    Public Sub Run(modal As Action, ParamArray steps() As UiStep)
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
                                   If f Is Nothing Then Return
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
            modal()
            If failure IsNot Nothing Then Throw New Exception("A step failed: " & failure.Message, failure)
        Finally
            timer.Dispose()
        End Try
    End Sub

    <Runtime.CompilerServices.Extension>
    Public Function [Get](Of T As Control)(f As Control, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

End Module
