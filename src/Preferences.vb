''' <summary>
''' A preferences dialog that stops the program's I/O through main.pio.stopIO, fills three drop-down
''' lists and several check boxes from My.Settings, and, when OK is clicked, copies the choices back
''' and saves them. Restoring defaults resets My.Settings and reruns the same fill routine.
''' Exceptions in filling or saving go to Tracer at level 1 rather than propagating.
''' </summary>
Public Class Preferences

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            My.Settings.connectLaunchC = Me.connectLaunchC.Checked
            My.Settings.connectInactiveC = Me.connectInactiveC.Checked
            ' If any of these lines throws, control jumps to the Catch, so the assignments after
            ' it and Save are skipped.
            My.Settings.comL = Me.comL.Items(comL.SelectedIndex)
            My.Settings.bufferL = Me.bufferL.Items(bufferL.SelectedIndex)
            My.Settings.autoL = Me.AutoL.Items(AutoL.SelectedIndex)
            My.Settings.doTrace = Me.doTraceC.Checked
            My.Settings.showHints = Me.showHintsC.Checked
            My.Settings.showgs = Me.dwC.Checked
            My.Settings.Save()
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Tracer("load pref", 0)
        getMy()
    End Sub
    Private Sub getMy()
        Dim bufferSizes() = New Object() {1, 10, 100, 1000}
        Dim autoIntervals() = New Object() {1, 2, 10, 30}
        'Com Port

        Try
            main.pio.stopIO()
            ' The counter starts at 1 because "Auto" is at index 0. For example, with ports COM1
            ' and COM3 and a saved value of COM3, the list becomes Auto, COM1, COM3 and index 2 is
            ' selected. If no port matches, Auto stays selected.
            Dim i As Integer = 1
            comL.Items.Clear()
            comL.Items.Add("Auto")
            comL.SelectedIndex = 0
            For Each item As String In My.Computer.Ports.SerialPortNames
                comL.Items.Add(item)
                If My.Settings.comL = item Then
                    comL.SelectedIndex = i
                End If
                i = i + 1
            Next

            ' Buffer Size
            i = 1
            bufferL.Items.Clear()
            bufferL.Items.Add("Auto")
            bufferL.SelectedIndex = 0
            For Each cur As Object In bufferSizes
                bufferL.Items.Add(cur)
                ' Val turns the saved text into a number, so "100" selects index 3, while a saved
                ' "Auto" gives 0, matches no size and leaves index 0.
                If Val(My.Settings.bufferL) = cur Then
                    bufferL.SelectedIndex = i
                End If
                i = i + 1
            Next

            ' This list has no Auto entry, so the counter starts at 0, and nothing is selected
            ' unless the saved value matches one of the intervals.
            i = 0
            AutoL.Items.Clear()
            For Each cur As Object In autoIntervals
                AutoL.Items.Add(cur)
                If My.Settings.autoL = cur Then
                    AutoL.SelectedIndex = i
                End If
                i = i + 1
            Next


            'Auto Connect
            connectLaunchC.Checked = My.Settings.connectLaunchC
            connectInactiveC.Checked = My.Settings.connectInactiveC


            'Log (debugging trace)        
            doTraceC.Checked = My.Settings.doTrace
            'getting started

            dwC.Checked = My.Settings.showgs

            showHintsC.Checked = My.Settings.showHints
        Catch ex As Exception
            Tracer(ex.ToString, 1)
        End Try

    End Sub

    Private Sub defaultB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles defaultB.Click
        ' After the reset, getMy refills every control from the default values.
        My.Settings.Reset()

        getMy()
    End Sub
End Class
