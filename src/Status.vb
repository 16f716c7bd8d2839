Imports System.Threading

''' <summary>
''' Runs func on a background thread once the form is shown, passing this form so the task can
''' log progress through addL.
''' </summary>
Public Class Status
    Dim r As IAsyncResult
    Public result As Integer
    Public func As StatusFunc
    Public t As Thread

    Delegate Function StatusFunc(ByVal a As Status) As Object

    Sub addL(ByVal tmsg As String, Optional ByVal pinc As Integer = 0)
        add(tmsg + vbCrLf, pinc)
    End Sub

    Sub add(ByVal tmsg As String, ByVal pinc As Integer)
        ' Under Mono a control drawn from two threads at once can crash the process, so a line
        ' from the task's thread is handed to the dialog's own thread.
        If InvokeRequired Then
            Invoke(New Action(Of String, Integer)(AddressOf add), tmsg, pinc)
            Return
        End If
        Msg.Text += tmsg
        ' Clamp so Value never exceeds Maximum, which would throw; with Value 90, Maximum 100 and
        ' pinc 20 the bar shows 100.
        If Progress.Value + pinc > Progress.Maximum Then
            Progress.Value = Progress.Maximum
        Else
            Progress.Value += pinc
        End If
        ' Repaint now so each line shows while the caller keeps working.
        Me.Refresh()
        Tracer(tmsg, 0)
    End Sub


    Private Sub Status_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        result = 0

        inmsg = True
        CancelB.Enabled = True
        okB.Enabled = False
        Msg.Text = ""
        Progress.Value = 0
        r = func.BeginInvoke(Me, AddressOf fdone, Nothing)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        result = 2
        Me.Close()
    End Sub

    Sub fdone(ByVal asyncResult As System.IAsyncResult)
        ' Called on the task's thread; the dialog is closed and changed on its own thread, as add
        ' does.
        If InvokeRequired Then
            Invoke(New Action(Of IAsyncResult)(AddressOf fdone), asyncResult)
            Return
        End If
        ' A nonzero result closes the dialog unless debugm is set, which keeps the log open for
        ' reading.
        result = func.EndInvoke(asyncResult)
        If Not debugm Then
            If result <> 0 Then
                Me.Close()
            End If
        End If


        okB.Enabled = True
        okB.Select()


        CancelB.Enabled = False


    End Sub

    Private Sub canceled()
        r.AsyncWaitHandle.WaitOne(0, False)
        pio.stopIO()
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        canceled()
    End Sub

    Private Sub okB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okB.Click
        Me.Close()
    End Sub
End Class
