''' <summary>
''' Closes the message boxes that a call shows (Mono's MessageBoxForm) and keeps their texts, so a
''' test can take a message path without a click.
''' </summary>
Friend Class MsgBoxCloser
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents timer As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType.Name = "MessageBoxForm" Then
                Texts.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
