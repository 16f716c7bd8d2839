<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Welcome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Welcome))
        Me.CancelB = New System.Windows.Forms.Button
        Me.LoadB = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.sgc = New System.Windows.Forms.CheckBox
        Me.NameColumn = New System.Windows.Forms.ColumnHeader
        Me.LV = New System.Windows.Forms.ListView
        Me.Description = New System.Windows.Forms.ColumnHeader
        Me.greeting = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.Button1 = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelB
        '
        Me.CancelB.Location = New System.Drawing.Point(376, 290)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.Size = New System.Drawing.Size(150, 29)
        Me.CancelB.TabIndex = 23
        Me.CancelB.Text = "Start without Loading Applet"
        Me.CancelB.UseVisualStyleBackColor = True
        '
        'LoadB
        '
        Me.LoadB.Location = New System.Drawing.Point(12, 290)
        Me.LoadB.Name = "LoadB"
        Me.LoadB.Size = New System.Drawing.Size(154, 31)
        Me.LoadB.TabIndex = 20
        Me.LoadB.Text = "Load Applet and Start"
        Me.LoadB.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(466, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Spin File"
        '
        'sgc
        '
        Me.sgc.AutoSize = True
        Me.sgc.Checked = True
        Me.sgc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.sgc.Location = New System.Drawing.Point(337, 327)
        Me.sgc.Name = "sgc"
        Me.sgc.Size = New System.Drawing.Size(189, 17)
        Me.sgc.TabIndex = 24
        Me.sgc.Text = "Show Welcome Screen Next Time"
        Me.sgc.UseVisualStyleBackColor = True
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Name"
        Me.NameColumn.Width = 135
        '
        'LV
        '
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.Description})
        Me.LV.HideSelection = False
        Me.LV.Location = New System.Drawing.Point(12, 128)
        Me.LV.MultiSelect = False
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(514, 159)
        Me.LV.TabIndex = 15
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'Description
        '
        Me.Description.Text = "Description"
        Me.Description.Width = 374
        '
        'greeting
        '
        Me.greeting.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.greeting.Location = New System.Drawing.Point(12, 7)
        Me.greeting.Name = "greeting"
        Me.greeting.Size = New System.Drawing.Size(501, 83)
        Me.greeting.TabIndex = 25
        Me.greeting.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 327)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(265, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "*You may upload Applets anytime with the Load Button"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(83, 90)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(67, 13)
        Me.LinkLabel1.TabIndex = 27
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help Manual"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(260, 90)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(72, 13)
        Me.LinkLabel2.TabIndex = 28
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Video Tutorial"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(528, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(237, 350)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(423, 90)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(47, 13)
        Me.LinkLabel3.TabIndex = 30
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Readme"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(172, 290)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 31)
        Me.Button1.TabIndex = 31
        Me.Button1.Text = "View Spin File"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Welcome
        '
        Me.AcceptButton = Me.LoadB
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(765, 350)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.greeting)
        Me.Controls.Add(Me.sgc)
        Me.Controls.Add(Me.CancelB)
        Me.Controls.Add(Me.LoadB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LV)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Welcome"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelB As System.Windows.Forms.Button
    Friend WithEvents LoadB As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sgc As System.Windows.Forms.CheckBox
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents greeting As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Protected WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Protected WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
