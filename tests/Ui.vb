' Helpers for the tests: a shown Main form, an answerer for the modal dialogs it opens, and the
' module's end of the stand-in cable.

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
''' While it lives, answers every MessageBox and MsgBox with Yes and records "caption: text".
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Friend ReadOnly Seen As New List(Of String)
    Private WithEvents Poll As New Timer With {.Interval = 50}

    Friend Sub New()
        Poll.Start()
    End Sub

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles Poll.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim text As Object = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                Seen.Add(f.Text & ": " & CStr(text))
                f.DialogResult = DialogResult.Yes
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
    End Sub

End Class

''' <summary>
''' The module's end of the stand-in cable (stubs/cable.sh), played by a test with byte frames.
''' </summary>
Friend Class Wire
    Implements IDisposable

    Friend Shared ReadOnly ProgramEnd As String = Environment.GetEnvironmentVariable("RFID_PORT")
    Private ReadOnly port As New IO.Ports.SerialPort(Environment.GetEnvironmentVariable("RFID_MODULE"), 9600)

    Friend Sub New()
        Assert.False(ProgramEnd Is Nothing, "run the tests through stubs/cable.sh")
        port.Open()
        port.DiscardInBuffer()
    End Sub

    Friend Sub Send(ParamArray frame() As Byte)
        port.Write(frame, 0, frame.Length)
    End Sub

    ''' <summary>
    ''' The bytes that arrive within wait milliseconds, up to a 150 ms pause; empty when none do.
    ''' </summary>
    Friend Function Receive(ByVal wait As Integer) As Byte()
        Dim watch = Stopwatch.StartNew()
        Do While port.BytesToRead = 0 AndAlso watch.ElapsedMilliseconds < wait
            Threading.Thread.Sleep(10)
        Loop
        Dim count As Integer
        Do
            count = port.BytesToRead
            Threading.Thread.Sleep(150)
        Loop Until count = port.BytesToRead
        Dim frame(count - 1) As Byte
        If count > 0 Then port.Read(frame, 0, count)
        Return frame
    End Function

    ''' <summary>
    ''' On another thread, as the module does: waits for a request, answers it with reply and
    ''' returns the request.
    ''' </summary>
    Friend Function Answer(ParamArray reply() As Byte) As Task(Of Byte())
        Return Task.Run(Function()
                            Dim request = Receive(3000)
                            Send(reply)
                            Return request
                        End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        port.Close()
    End Sub

End Class
