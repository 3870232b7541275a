''' <summary>
''' Answers the dialogs that an action opens: each form that becomes visible while the action
''' runs modally goes to the next handler, on the action's own thread (a WinForms timer ticks in the
''' dialog's message loop).
''' </summary>
Public Module Dialogs
    Public Sub Answer(ByVal action As Action, ByVal ParamArray handlers() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(handlers)
        Dim handled As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible))
        Dim failures As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   handled.RemoveWhere(Function(f) Not f.Visible)
                                   Dim shown As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal AndAlso Not handled.Contains(f))
                                   If shown Is Nothing Then Return
                                   handled.Add(shown)
                                   Try
                                       If queue.Count = 0 Then Throw New InvalidOperationException("Unexpected dialog: " & shown.Text)
                                       queue.Dequeue()(shown)
                                   Catch ex As Exception
                                       ' A failed or unexpected dialog is closed, so the test fails instead of hanging
                                       failures.Add(ex.Message)
                                       shown.DialogResult = DialogResult.Cancel
                                   End Try
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Assert.Empty(failures)
        Assert.Equal(0, queue.Count)
    End Sub

    ''' <summary>Closes a message box or dialog with the given result.</summary>
    Public Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function
End Module
