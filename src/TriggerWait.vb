''' <summary>
''' Warns, on load, that the frame has not updated for some time, and offers the user three ways on.
''' Button2 calls pio.stopIO and then closes the dialog. Button1 and Button3 close it and then set
''' pio.ignoreA to 1 or 2 respectively, leaving the meaning to whatever reads that field.
''' </summary>
Public Class TriggerWait

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        pio.stopIO()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        mf.doUpload()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
        pio.ignoreA = 1
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
        pio.ignoreA = 2
    End Sub

    Private Sub TriggerWait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        L1.Text = "Your Frame has not updated in some time.  This could be due to a long timescale (try under a smaller one), a bad trigger (remove it), or because the Quicksample cog has locked up (try reloading the Propeller)"
    End Sub
End Class
