Public Class ConfigMaster

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    'this parses config variables into a string
    Private Sub toCfgB_Click(sender As System.Object, e As System.EventArgs) Handles toCfgB.Click
        'take the values in each of the variable list boxes
        'and parse to create the config string
        'method:
        'symbols can be added after the variables
        '+ means viewable, = means editable, @ means triggerable, % declares byte vars, ^ declares long frames, * declares short frames
        Try
            Dim [long]() As String = Split(longT.Text, ",")
            Dim byter() As String = Split(byteT.Text, ",")
            Dim frame() As String = Split(LFrameT.Text, ",")
            Dim sframe() As String = Split(SFrameT.Text, ",")
            Dim view() As String = Split(viewT.Text, ",")
            Dim edit() As String = Split(editT.Text, ",")
            Dim trigger() As String = Split(triggerT.Text, ",")

            Dim sb As New Text.StringBuilder
            Dim v As String

            'check for a title first
            If TitleT.Text > "" Then
                sb.Append(TitleT.Text & ":")
                v = TimeL.SelectedItem.ToString
                sb.Append(v.Replace("µ", "u") & ":") 'timescale choice
                sb.Append(modeL.SelectedItem.ToString & ":") 'either DSO or LSA
            End If

            'then add longs
            For Each v In [long]
                ' Skips the empty entries left by an empty box or doubled commas.
                If v = "" Then Continue For
                sb.Append(v)
                ' exists is an exact string match, so " aByte" after a comma-space does not match
                ' "aByte".
                If exists(v, view) Then sb.Append("+")
                If exists(v, edit) Then sb.Append("=")
                If exists(v, trigger) Then sb.Append("@")
                sb.Append(",")
            Next

            'then add the bytes
            For Each v In byter
                If v = "" Then Continue For
                sb.Append(v & "%")
                If exists(v, view) Then sb.Append("+")
                If exists(v, edit) Then sb.Append("=")
                If exists(v, trigger) Then sb.Append("@")
                sb.Append(",")
            Next

            'then add long frames
            For Each v In frame
                If v = "" Then Continue For
                sb.Append(v & "^")
                If exists(v, view) Then sb.Append("+")
                If exists(v, edit) Then sb.Append("=")
                If exists(v, trigger) Then sb.Append("@")
                sb.Append(",")
            Next

            'then add short frames
            For Each v In sframe
                If v = "" Then Continue For
                sb.Append(v & "*")
                If exists(v, view) Then sb.Append("+")
                If exists(v, edit) Then sb.Append("=")
                If exists(v, trigger) Then sb.Append("@")
                sb.Append(",")
            Next

            'remove last comma
            sb.Remove(sb.Length - 1, 1)
            cfgT.Text = sb.ToString
        Catch
            cfgT.Text = "Sorry, problem parsing your variables"
            Tracer("problem", 0)
        End Try
    End Sub

    Private Function exists(ByVal a As String, ByVal b() As String)
        'check to see if variable exists in another array
        For Each v As String In b
            If a = v Then Return True ' if the variable is in this group (applies to byte groups as well)
        Next
        Return False
    End Function

    'goes through and removes symbols
    Private Function clean(ByVal c As String)

        Dim cleaned As New Text.StringBuilder
        For Each ch As Char In c.ToCharArray
            ' Strips every marker symbol, including ! # and . which the writer never emits, and
            ' every digit.
            If ch <> "%" And ch <> "=" And ch <> "!" And ch <> "+" And ch <> "^" And ch <> "." And ch <> "@" And ch <> "*" And ch <> "#" Then
                If ch < "0" Or ch > "9" Then cleaned.Append(ch)
            End If
        Next

        Return cleaned.ToString

    End Function

    'set timescale
    Private Sub sett(v As String)
        Dim i = 0
        Try
            'replace to make uniform
            v = v.Replace("u", "µ")
            For Each val As String In TimeL.Items
                If v = val Then Exit For
                i += 1
            Next
            ' When no item matches, i ends at Items.Count, so this assignment throws and the Catch
            ' falls back to index 0.
            TimeL.SelectedIndex = i
        Catch
            Tracer("couldn't find timescale, using 0:" & v, 1)
            TimeL.SelectedIndex = 0
        End Try
    End Sub

    Private Sub fromCfgB_Click(sender As System.Object, e As System.EventArgs) Handles fromCfgB.Click
        'take the cfgT string and parse into the appropriate lists
        Try
            Dim longs = New List(Of String)
            Dim bytes = New List(Of String)
            Dim views = New List(Of String)
            Dim edits = New List(Of String)
            Dim trggrs = New List(Of String)
            Dim shorts = New List(Of String)
            Dim frames = New List(Of String)

            Dim s() As String = Split(cfgT.Text, ":")

            ' Four or more colon parts mean a title, timescale and mode header, and only the
            ' fourth part holds the variables.
            If UBound(s) > 2 Then
                'there are more than 2 options since there is some "code" in front
                TitleT.Text = s(0)
                sett(s(1))
                modeL.SelectedIndex = 0
                ' Mode defaults to DSO unless the third part is lsa in any letter case.
                If s(2).ToLower = "lsa" Then modeL.SelectedIndex = 1
                s = Split(s(3), ",")

            Else
                'no header, only the variables
                s = Split(cfgT.Text, ",")

            End If

            Dim w, v As String

            For Each w In s

                v = clean(w)
                'add to lists as appropriate for the variable type
                If w.IndexOf("%") > 0 Then
                    bytes.Add(v)
                ElseIf w.IndexOf("^") > 0 Then
                    frames.add(v)
                ElseIf w.IndexOf("*") > 0 Then
                    shorts.add(v)
                Else
                    longs.Add(v)
                End If

                'add others to lists as appropriate for overall or addtional variables
                If w.IndexOf("+") > 0 Then views.Add(v)
                If w.IndexOf("=") > 0 Then edits.Add(v)
                ' ! and # are read as editable too, although the writer only emits =.
                If w.IndexOf("!") > 0 Then edits.Add(v)
                If w.IndexOf("#") > 0 Then edits.Add(v)
                If w.IndexOf("@") > 0 Then trggrs.Add(v)

            Next

            longT.Text = Join(longs.ToArray, ",")
            byteT.Text = Join(bytes.ToArray, ",")
            viewT.Text = Join(views.ToArray, ",")
            editT.Text = Join(edits.ToArray, ",")
            triggerT.Text = Join(trggrs.ToArray, ",")
            SFrameT.Text = Join(shorts.ToArray, ",")
            LFrameT.Text = Join(frames.ToArray, ",")
        Catch
            longT.Text = "Sorry, problem parsing the configuration string"
            byteT.Text = ""
            viewT.Text = ""
            editT.Text = ""
            triggerT.Text = ""
            SFrameT.Text = ""
            LFrameT.Text = ""
            Tracer("problem", 0)
        End Try
    End Sub

    Private Sub ConfigMaster_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TimeL.Items.Clear()
        For Each v As String In mf.TimeL.Items
            TimeL.Items.Add(v)
        Next
        TimeL.SelectedIndex = 0
        Tracer("load cfgstr", 0)
    End Sub
End Class
