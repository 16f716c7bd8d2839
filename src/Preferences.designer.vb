<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.connectLaunchC = New System.Windows.Forms.CheckBox()
        Me.connectInactiveC = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.comL = New System.Windows.Forms.ListBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.bufferL = New System.Windows.Forms.ListBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.AutoL = New System.Windows.Forms.ListBox()
        Me.defaultB = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.doTraceC = New System.Windows.Forms.CheckBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.showHintsC = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.dwC = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(299, 180)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 26)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(372, 179)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 27)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.connectLaunchC)
        Me.GroupBox2.Controls.Add(Me.connectInactiveC)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(210, 68)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Auto Connect"
        '
        'connectLaunchC
        '
        Me.connectLaunchC.AutoSize = True
        Me.connectLaunchC.Location = New System.Drawing.Point(8, 19)
        Me.connectLaunchC.Name = "connectLaunchC"
        Me.connectLaunchC.Size = New System.Drawing.Size(188, 17)
        Me.connectLaunchC.TabIndex = 1
        Me.connectLaunchC.Text = "Connect when Program Launched"
        Me.connectLaunchC.UseVisualStyleBackColor = True
        '
        'connectInactiveC
        '
        Me.connectInactiveC.AutoSize = True
        Me.connectInactiveC.Location = New System.Drawing.Point(8, 42)
        Me.connectInactiveC.Name = "connectInactiveC"
        Me.connectInactiveC.Size = New System.Drawing.Size(200, 17)
        Me.connectInactiveC.TabIndex = 0
        Me.connectInactiveC.Text = "Disconnect while Window is Inactive"
        Me.connectInactiveC.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.comL)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(210, 45)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Com Port"
        '
        'comL
        '
        Me.comL.FormattingEnabled = True
        Me.comL.Items.AddRange(New Object() {"Auto"})
        Me.comL.Location = New System.Drawing.Point(8, 19)
        Me.comL.Name = "comL"
        Me.comL.Size = New System.Drawing.Size(101, 17)
        Me.comL.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.bufferL)
        Me.GroupBox4.Location = New System.Drawing.Point(228, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(210, 45)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Buffer Size"
        '
        'bufferL
        '
        Me.bufferL.FormattingEnabled = True
        Me.bufferL.Items.AddRange(New Object() {"Auto"})
        Me.bufferL.Location = New System.Drawing.Point(8, 19)
        Me.bufferL.Name = "bufferL"
        Me.bufferL.Size = New System.Drawing.Size(101, 17)
        Me.bufferL.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.AutoL)
        Me.GroupBox5.Location = New System.Drawing.Point(226, 63)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(210, 45)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Auto Scale/Center"
        '
        'AutoL
        '
        Me.AutoL.FormattingEnabled = True
        Me.AutoL.Location = New System.Drawing.Point(8, 19)
        Me.AutoL.Name = "AutoL"
        Me.AutoL.Size = New System.Drawing.Size(101, 17)
        Me.AutoL.TabIndex = 2
        '
        'defaultB
        '
        Me.defaultB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.defaultB.Location = New System.Drawing.Point(226, 180)
        Me.defaultB.Name = "defaultB"
        Me.defaultB.Size = New System.Drawing.Size(67, 26)
        Me.defaultB.TabIndex = 2
        Me.defaultB.Text = "Defaults"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.doTraceC)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 134)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(210, 42)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Debugging Trace"
        '
        'doTraceC
        '
        Me.doTraceC.AutoSize = True
        Me.doTraceC.Location = New System.Drawing.Point(8, 17)
        Me.doTraceC.Name = "doTraceC"
        Me.doTraceC.Size = New System.Drawing.Size(72, 17)
        Me.doTraceC.TabIndex = 0
        Me.doTraceC.Text = "Log to file"
        Me.doTraceC.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.showHintsC)
        Me.GroupBox1.Location = New System.Drawing.Point(229, 114)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 42)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tooltips"
        '
        'showHintsC
        '
        Me.showHintsC.AutoSize = True
        Me.showHintsC.Location = New System.Drawing.Point(8, 17)
        Me.showHintsC.Name = "showHintsC"
        Me.showHintsC.Size = New System.Drawing.Size(87, 17)
        Me.showHintsC.TabIndex = 0
        Me.showHintsC.Text = "Display Hints"
        Me.showHintsC.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.dwC)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 179)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(210, 42)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Getting Started"
        '
        'dwC
        '
        Me.dwC.AutoSize = True
        Me.dwC.Location = New System.Drawing.Point(8, 17)
        Me.dwC.Name = "dwC"
        Me.dwC.Size = New System.Drawing.Size(145, 17)
        Me.dwC.TabIndex = 0
        Me.dwC.Text = "Display Welcome Screen"
        Me.dwC.UseVisualStyleBackColor = True
        '
        'Preferences
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 228)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.defaultB)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.TopMost = True
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents connectInactiveC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents comL As System.Windows.Forms.ListBox
    Friend WithEvents connectLaunchC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents bufferL As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents AutoL As System.Windows.Forms.ListBox
    Friend WithEvents defaultB As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents doTraceC As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents showHintsC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents dwC As System.Windows.Forms.CheckBox
End Class
