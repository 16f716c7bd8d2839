' A dialog for picking an applet: it lists the ".binary" files in a chosen folder and previews the
' ".spin" source file that has the same base name. Picking a folder with Button1, or loading the
' form, rebuilds the list through updateList. Selecting an item sets fname and fills the preview.
' The load buttons and a double-click set main.pio.upMode and then close the dialog with OK. dir
' and fname are the state these handlers share.
Imports System.IO

Public Class AppletChooser
    Public dir As String = "c:"
    Public fname As String = ""

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fd As New Windows.Forms.FolderBrowserDialog

        fd.SelectedPath = dir
        fd.ShowDialog()
        dir = fd.SelectedPath
        updateList()

    End Sub

    Private Sub updateList()
        Dim FIList() As System.IO.FileInfo
        Dim DIList() As DirectoryInfo
        Dim FI As FileInfo
        Dim LI As ListViewItem
        Dim fn As String
        Dim DI As System.IO.DirectoryInfo


        LV.Items.Clear()

        DI = New System.IO.DirectoryInfo(dir)
        Try
            FIList = DI.GetFiles("*.binary")
            DIList = DI.GetDirectories()
            For Each FI In FIList
                fn = FI.Name
                ' Drops the extension, so "demo.binary" becomes "demo". The preview and viewspinb
                ' add ".spin" to this base name.
                fn = fn.Substring(0, fn.LastIndexOf("."))
                LI = New ListViewItem(fn, 0)
                LI.SubItems.Add(FI.LastWriteTime.ToString)
                LI.SubItems.Add(CStr(FI.Length))
                LV.Items.Add(LI)

            Next
            ' Shows the path from its last backslash onwards, so "c:\work\spin" displays "\spin".
            dirT.Text = dir.Substring(dir.LastIndexOf("\"))
        Catch
            dirT.Text = "Illegal Path:" & dir
        End Try
        ' Selecting the first item raises SelectedIndexChanged, which sets fname and loads the
        ' preview straight away.
        If LV.Items.Count > 0 Then LV.Items(0).Selected = True
        LV.Select()


    End Sub

    Private Sub LoadRAMB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadRAMB.Click
        ' Double-click and LoadEpromB both set mode 3, while this button sets 1.
        main.pio.upMode = 1
        doUpload(fname)
    End Sub

    Private Sub doUpload(ByVal file)
        ' this will close us and return the cur file
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub AppletChooser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        updateList()
        Try
            ' Any error while creating this font is ignored, and the preview keeps its current
            ' font.
            PreviewT.Font = New Font("Parallax", 10)
        Catch bug As Exception
        End Try
    End Sub

    Private Sub LV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV.DoubleClick
        main.pio.upMode = 3
        doUpload(fname)

    End Sub

    Private Sub LV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV.SelectedIndexChanged
        ' With no single selection, fname is cleared, so the load buttons pass an empty name.
        If LV.SelectedItems.Count = 1 Then
            fname = LV.SelectedItems(0).Text
            ' set file here, read it in and dislay it
            Dim fn As String = dir & "\" & fname & ".spin"
            Dim sr As StreamReader = Nothing
            Try
                sr = New StreamReader(fn)

                PreviewT.Text = ""

                PreviewT.Text = sr.ReadToEnd()
                sr.Close()

            Catch
                If (sr IsNot Nothing) Then
                    sr.Close()
                End If
                PreviewT.Text = ""
            End Try
        Else
            fname = ""
        End If
    End Sub


    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        Close()
    End Sub

    Private Sub viewspinb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewSpinB.Click
        Try
            Dim command As String
            command = dir & "\" & fname & ".spin"
            ' Passing a file path to Process.Start opens it with the program associated with that
            ' file type.
            Process.Start(command)
        Catch
            main.msg("Could not open spin file")
        End Try

    End Sub

    Private Sub LoadEpromB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadEpromB.Click
        main.pio.upMode = 3
        doUpload(fname)
    End Sub
End Class
