<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigMaster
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.toCfgB = New System.Windows.Forms.Button()
        Me.fromCfgB = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.longT = New System.Windows.Forms.TextBox()
        Me.byteT = New System.Windows.Forms.TextBox()
        Me.cfgT = New System.Windows.Forms.TextBox()
        Me.viewT = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.editT = New System.Windows.Forms.TextBox()
        Me.triggerT = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LFrameT = New System.Windows.Forms.TextBox()
        Me.SFrameT = New System.Windows.Forms.TextBox()
        Me.TitleT = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.modeL = New System.Windows.Forms.ListBox()
        Me.TimeL = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(314, 344)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(76, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'toCfgB
        '
        Me.toCfgB.Location = New System.Drawing.Point(91, 283)
        Me.toCfgB.Name = "toCfgB"
        Me.toCfgB.Size = New System.Drawing.Size(108, 22)
        Me.toCfgB.TabIndex = 1
        Me.toCfgB.Text = "To Config String"
        Me.toCfgB.UseVisualStyleBackColor = True
        '
        'fromCfgB
        '
        Me.fromCfgB.Location = New System.Drawing.Point(220, 283)
        Me.fromCfgB.Name = "fromCfgB"
        Me.fromCfgB.Size = New System.Drawing.Size(108, 22)
        Me.fromCfgB.TabIndex = 2
        Me.fromCfgB.Text = "From Config String"
        Me.fromCfgB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Long"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Byte"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "View"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 323)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Config String"
        '
        'longT
        '
        Me.longT.Location = New System.Drawing.Point(91, 106)
        Me.longT.Name = "longT"
        Me.longT.Size = New System.Drawing.Size(366, 20)
        Me.longT.TabIndex = 7
        Me.longT.Text = "aLong,bLong"
        '
        'byteT
        '
        Me.byteT.Location = New System.Drawing.Point(91, 138)
        Me.byteT.Name = "byteT"
        Me.byteT.Size = New System.Drawing.Size(366, 20)
        Me.byteT.TabIndex = 8
        Me.byteT.Text = "aByte,bByte"
        '
        'cfgT
        '
        Me.cfgT.Location = New System.Drawing.Point(91, 323)
        Me.cfgT.Name = "cfgT"
        Me.cfgT.Size = New System.Drawing.Size(366, 20)
        Me.cfgT.TabIndex = 9
        '
        'viewT
        '
        Me.viewT.Location = New System.Drawing.Point(91, 196)
        Me.viewT.Name = "viewT"
        Me.viewT.Size = New System.Drawing.Size(366, 20)
        Me.viewT.TabIndex = 10
        Me.viewT.Text = "aByte"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(227, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Enter comma-separated lists of variables below"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 346)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(246, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "*Config String should be used in your Spin Program"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(29, 225)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(25, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Edit"
        '
        'editT
        '
        Me.editT.Location = New System.Drawing.Point(91, 222)
        Me.editT.Name = "editT"
        Me.editT.Size = New System.Drawing.Size(366, 20)
        Me.editT.TabIndex = 14
        Me.editT.Text = "aByte"
        '
        'triggerT
        '
        Me.triggerT.Location = New System.Drawing.Point(91, 248)
        Me.triggerT.Name = "triggerT"
        Me.triggerT.Size = New System.Drawing.Size(366, 20)
        Me.triggerT.TabIndex = 15
        Me.triggerT.Text = "aByte"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 251)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Trigger"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 171)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Long Frame"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(272, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "or Short Frame"
        '
        'LFrameT
        '
        Me.LFrameT.Location = New System.Drawing.Point(91, 168)
        Me.LFrameT.Name = "LFrameT"
        Me.LFrameT.Size = New System.Drawing.Size(103, 20)
        Me.LFrameT.TabIndex = 19
        Me.LFrameT.Text = "aFrame"
        '
        'SFrameT
        '
        Me.SFrameT.Location = New System.Drawing.Point(354, 168)
        Me.SFrameT.Name = "SFrameT"
        Me.SFrameT.Size = New System.Drawing.Size(103, 20)
        Me.SFrameT.TabIndex = 20
        '
        'TitleT
        '
        Me.TitleT.Location = New System.Drawing.Point(91, 12)
        Me.TitleT.Name = "TitleT"
        Me.TitleT.Size = New System.Drawing.Size(366, 20)
        Me.TitleT.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(29, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Title"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(29, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Mode"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(29, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(55, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Timescale"
        '
        'modeL
        '
        Me.modeL.FormattingEnabled = True
        Me.modeL.Items.AddRange(New Object() {"DSO", "LSA"})
        Me.modeL.Location = New System.Drawing.Point(91, 39)
        Me.modeL.Name = "modeL"
        Me.modeL.Size = New System.Drawing.Size(163, 17)
        Me.modeL.TabIndex = 25
        '
        'TimeL
        '
        Me.TimeL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TimeL.FormattingEnabled = True
        Me.TimeL.Location = New System.Drawing.Point(92, 63)
        Me.TimeL.Name = "TimeL"
        Me.TimeL.Size = New System.Drawing.Size(163, 21)
        Me.TimeL.TabIndex = 26
        '
        'ConfigMaster
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 385)
        Me.Controls.Add(Me.TimeL)
        Me.Controls.Add(Me.modeL)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TitleT)
        Me.Controls.Add(Me.SFrameT)
        Me.Controls.Add(Me.LFrameT)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.triggerT)
        Me.Controls.Add(Me.editT)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.viewT)
        Me.Controls.Add(Me.cfgT)
        Me.Controls.Add(Me.byteT)
        Me.Controls.Add(Me.longT)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.fromCfgB)
        Me.Controls.Add(Me.toCfgB)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConfigMaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ConfigMaster"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents toCfgB As System.Windows.Forms.Button
    Friend WithEvents fromCfgB As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents longT As System.Windows.Forms.TextBox
    Friend WithEvents byteT As System.Windows.Forms.TextBox
    Friend WithEvents cfgT As System.Windows.Forms.TextBox
    Friend WithEvents viewT As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents editT As System.Windows.Forms.TextBox
    Friend WithEvents triggerT As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LFrameT As System.Windows.Forms.TextBox
    Friend WithEvents SFrameT As System.Windows.Forms.TextBox
    Friend WithEvents TitleT As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents modeL As System.Windows.Forms.ListBox
    Friend WithEvents TimeL As System.Windows.Forms.ComboBox

End Class
