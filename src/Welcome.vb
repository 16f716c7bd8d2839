' Dialog that lists the .binary files in a folder taken from settings, each with a description
' read from a .spin file of the same base name, and lets the user pick one. Loading the form fills
' the list, and each selection change keeps fname in step with the single selected item. The load
' button and double-click close the dialog with an OK result, while cancel clears fname first.
' Other links and buttons open help, a web page, a readme or the selected item's .spin file
' through the shell.
Imports System.IO

Public Class Welcome
    ''' <summary>
    ''' Folder scanned by updateList; it is replaced from settings when the form loads.
    ''' </summary>
    Public dir As String = "c:"
    Public fname As String = ""

    Private Sub updateList()
        Dim user_path As DirectoryInfo
        Dim subd As DirectoryInfo()
        Dim fil As FileInfo()
        Dim name As String
        Dim desc As Object = ""
        Dim reader As StreamReader = Nothing
        Dim sname As String

        LV.Items.Clear()
        user_path = New DirectoryInfo(dir)
        Try
            fil = user_path.GetFiles("*.binary")
            subd = user_path.GetDirectories
            For Each finfo As FileInfo In fil
                name = finfo.Name
                ' Strips only the last extension, so "demo.v2.binary" gives "demo.v2" and the
                ' description is read from demo.v2.spin.
                name = name.Substring(0, name.LastIndexOf("."))
                desc = ""
                sname = dir & "\" & name & ".spin"
                reader = Nothing
                Try
                    reader = New StreamReader(sname)
                    ' Skips four lines so that the fifth line of the .spin file becomes the
                    ' description; a missing or unreadable file leaves it empty.
                    For a As Integer = 0 To 3
                        reader.ReadLine()
                    Next
                    desc = reader.ReadLine
                    reader.Close()
                Catch
                    If reader IsNot Nothing Then
                        reader.Close()
                    End If

                End Try
                Dim item As ListViewItem = New ListViewItem(name, 0)
                item.SubItems.Add(desc)
                LV.Items.Add(item)
            Next
        Catch
        End Try
        ' Any directory error is swallowed by the outer catch, which leaves the list empty.
        ' Selecting the first item fires SelectedIndexChanged, which sets fname, so an immediate
        ' Load already has a name.
        If LV.Items.Count > 0 Then
            LV.Items(0).Selected = True
        End If
        LV.Select()
    End Sub

    Private Sub LoadB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadB.Click
        main.pio.upMode = 3
        doUpload(fname)
    End Sub
    Private Sub doUpload(ByVal file)
        ' Closes with an OK result; the chosen name is left in the public fname field.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Welcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' dir must be set before updateList runs, or the default "c:" folder is listed.
        dir = My.Settings.binFolder
        updateList()
        greeting.Text = "Welcome to Viewport!" & vbNewLine & _
            "To help you get started with Viewport we've prepared a couple Applets.  Each Applet is designed to help you understand a Viewport concept.  Please also check out these resources:"
    End Sub

    Private Sub LV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV.DoubleClick
        doUpload(fname)
    End Sub

    Private Sub LV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV.SelectedIndexChanged
        ' With no selection or several selected items, fname is cleared, so Load and double-click
        ' pass an empty name.
        If LV.SelectedItems.Count = 1 Then
            fname = LV.SelectedItems(0).Text
        Else
            fname = ""
        End If
    End Sub

    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        fname = ""
        Me.Close()
    End Sub

    Private Sub sgc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgc.CheckedChanged
        My.Settings.showgs = sgc.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.ShowHelp(Me, "Help.chm")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Dim targetURL As String = String.Format("http://vendor.example/products/viewport/videos.php")
            Process.Start(targetURL)
        Catch
            main.msg("Could not open web browser")
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Opens the .spin file beside the chosen binary with its associated program; any
            ' failure shows a message.
            Dim spinFile = String.Format(dir & "\" & fname & ".spin")
            Process.Start(spinFile)
        Catch
            main.msg("Could not open spin file")
        End Try
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            ' A relative name, resolved against the process working directory.
            Dim targetURL As String = String.Format("readme.txt")
            Process.Start(targetURL)
        Catch
            main.msg("Could not readme")
        End Try
    End Sub
End Class
