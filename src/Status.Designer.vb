<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Status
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
        Me.CancelB = New System.Windows.Forms.Button()
        Me.Progress = New System.Windows.Forms.ProgressBar()
        Me.Msg = New System.Windows.Forms.TextBox()
        Me.okB = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CancelB
        '
        Me.CancelB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CancelB.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelB.Location = New System.Drawing.Point(312, 295)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.Size = New System.Drawing.Size(91, 23)
        Me.CancelB.TabIndex = 1
        Me.CancelB.Text = "Cancel"
        '
        'Progress
        '
        Me.Progress.Location = New System.Drawing.Point(12, 295)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(119, 23)
        Me.Progress.TabIndex = 3
        Me.Progress.UseWaitCursor = True
        '
        'Msg
        '
        Me.Msg.Location = New System.Drawing.Point(12, 18)
        Me.Msg.Multiline = True
        Me.Msg.Name = "Msg"
        Me.Msg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Msg.Size = New System.Drawing.Size(391, 271)
        Me.Msg.TabIndex = 4
        '
        'okB
        '
        Me.okB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.okB.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.okB.Location = New System.Drawing.Point(137, 295)
        Me.okB.Name = "okB"
        Me.okB.Size = New System.Drawing.Size(169, 23)
        Me.okB.TabIndex = 0
        Me.okB.Text = "Ok"
        '
        'Status
        '
        Me.AcceptButton = Me.okB
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelB
        Me.ClientSize = New System.Drawing.Size(415, 330)
        Me.Controls.Add(Me.okB)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.Progress)
        Me.Controls.Add(Me.CancelB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Status"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connection Status"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelB As System.Windows.Forms.Button
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents Msg As System.Windows.Forms.TextBox
    Friend WithEvents okB As System.Windows.Forms.Button
End Class
