<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppletChooser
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
        Me.Button1 = New System.Windows.Forms.Button
        Me.LV = New System.Windows.Forms.ListView
        Me.NameColumn = New System.Windows.Forms.ColumnHeader
        Me.MDate = New System.Windows.Forms.ColumnHeader
        Me.SizeColumn = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.dirT = New System.Windows.Forms.TextBox
        Me.PreviewT = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LoadRAMB = New System.Windows.Forms.Button
        Me.CancelB = New System.Windows.Forms.Button
        Me.LoadEpromB = New System.Windows.Forms.Button
        Me.ViewSpinB = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(237, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(83, 21)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Browse"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LV
        '
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.MDate, Me.SizeColumn})
        Me.LV.HideSelection = False
        Me.LV.Location = New System.Drawing.Point(9, 31)
        Me.LV.MultiSelect = False
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(311, 191)
        Me.LV.TabIndex = 4
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Name"
        Me.NameColumn.Width = 135
        '
        'MDate
        '
        Me.MDate.Text = "Date Modified"
        Me.MDate.Width = 119
        '
        'SizeColumn
        '
        Me.SizeColumn.Text = "Size"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Look in"
        '
        'dirT
        '
        Me.dirT.BackColor = System.Drawing.Color.White
        Me.dirT.Location = New System.Drawing.Point(63, 7)
        Me.dirT.Name = "dirT"
        Me.dirT.ReadOnly = True
        Me.dirT.Size = New System.Drawing.Size(162, 20)
        Me.dirT.TabIndex = 6
        '
        'PreviewT
        '
        Me.PreviewT.BackColor = System.Drawing.Color.White
        Me.PreviewT.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewT.Location = New System.Drawing.Point(326, 31)
        Me.PreviewT.Multiline = True
        Me.PreviewT.Name = "PreviewT"
        Me.PreviewT.ReadOnly = True
        Me.PreviewT.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.PreviewT.Size = New System.Drawing.Size(380, 191)
        Me.PreviewT.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(464, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Spin File"
        '
        'LoadRAMB
        '
        Me.LoadRAMB.Location = New System.Drawing.Point(9, 228)
        Me.LoadRAMB.Name = "LoadRAMB"
        Me.LoadRAMB.Size = New System.Drawing.Size(110, 24)
        Me.LoadRAMB.TabIndex = 9
        Me.LoadRAMB.Text = "Load to RAM"
        Me.LoadRAMB.UseVisualStyleBackColor = True
        '
        'CancelB
        '
        Me.CancelB.Location = New System.Drawing.Point(632, 228)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.Size = New System.Drawing.Size(74, 24)
        Me.CancelB.TabIndex = 13
        Me.CancelB.Text = "Cancel"
        Me.CancelB.UseVisualStyleBackColor = True
        '
        'LoadEpromB
        '
        Me.LoadEpromB.Location = New System.Drawing.Point(125, 228)
        Me.LoadEpromB.Name = "LoadEpromB"
        Me.LoadEpromB.Size = New System.Drawing.Size(110, 24)
        Me.LoadEpromB.TabIndex = 14
        Me.LoadEpromB.Text = "Load to EEPROM"
        Me.LoadEpromB.UseVisualStyleBackColor = True
        '
        'ViewSpinB
        '
        Me.ViewSpinB.Location = New System.Drawing.Point(241, 228)
        Me.ViewSpinB.Name = "ViewSpinB"
        Me.ViewSpinB.Size = New System.Drawing.Size(208, 24)
        Me.ViewSpinB.TabIndex = 15
        Me.ViewSpinB.Text = "View Spin File in Propeller Tool"
        Me.ViewSpinB.UseVisualStyleBackColor = True
        '
        'AppletChooser
        '
        Me.AcceptButton = Me.LoadRAMB
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(711, 264)
        Me.Controls.Add(Me.ViewSpinB)
        Me.Controls.Add(Me.LoadEpromB)
        Me.Controls.Add(Me.CancelB)
        Me.Controls.Add(Me.LoadRAMB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PreviewT)
        Me.Controls.Add(Me.dirT)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.Button1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Applet Chooser"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SizeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents MDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dirT As System.Windows.Forms.TextBox
    Friend WithEvents PreviewT As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LoadRAMB As System.Windows.Forms.Button
    Friend WithEvents CancelB As System.Windows.Forms.Button
    Friend WithEvents LoadEpromB As System.Windows.Forms.Button
    Friend WithEvents ViewSpinB As System.Windows.Forms.Button
End Class
