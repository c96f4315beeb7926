' Helpers for the tests: a shown Main form, and an answerer for the modal dialogs it opens.

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ui

    ''' <summary>
    ''' A Main form as the program shows it; Load has run.
    ''' </summary>
    Friend Function ShowMain() As RFID.Main
        Dim form As New RFID.Main
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Raises a protected event method of a control, such as OnClick or OnKeyPress.
    ''' </summary>
    Friend Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

End Module

''' <summary>
''' While it lives, answers every MessageBox and MsgBox with Answer and records "caption: text".
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Friend ReadOnly Seen As New List(Of String)
    Friend Answer As DialogResult = DialogResult.Yes
    Private WithEvents Poll As New Timer With {.Interval = 50}

    Friend Sub New()
        Poll.Start()
    End Sub

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles Poll.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim text As Object = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                Seen.Add(f.Text & ": " & CStr(text))
                f.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
    End Sub

End Class
