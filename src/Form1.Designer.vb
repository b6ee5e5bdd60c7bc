<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.Button_Apply_Addr = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown_Slave_Addr = New System.Windows.Forms.NumericUpDown
        Me.RichTextBox_Display = New System.Windows.Forms.RichTextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton_Auto = New System.Windows.Forms.RadioButton
        Me.RadioButton_Interactive = New System.Windows.Forms.RadioButton
        Me.RadioButton_Default = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextBox_Default_Bytes_1_N = New System.Windows.Forms.TextBox
        Me.TextBox_Default_Byte_0 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBox_Interactive_Read_1 = New System.Windows.Forms.TextBox
        Me.TextBox_Interactive_Read_0 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox_Interactive_Receive = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown_Slave_Addr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Apply_Addr
        '
        Me.Button_Apply_Addr.Location = New System.Drawing.Point(64, 21)
        Me.Button_Apply_Addr.Name = "Button_Apply_Addr"
        Me.Button_Apply_Addr.Size = New System.Drawing.Size(58, 23)
        Me.Button_Apply_Addr.TabIndex = 0
        Me.Button_Apply_Addr.Text = "Apply"
        Me.Button_Apply_Addr.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NumericUpDown_Slave_Addr)
        Me.GroupBox1.Controls.Add(Me.Button_Apply_Addr)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(141, 59)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PKSA Slave Address"
        '
        'NumericUpDown_Slave_Addr
        '
        Me.NumericUpDown_Slave_Addr.Hexadecimal = True
        Me.NumericUpDown_Slave_Addr.Location = New System.Drawing.Point(18, 22)
        Me.NumericUpDown_Slave_Addr.Name = "NumericUpDown_Slave_Addr"
        Me.NumericUpDown_Slave_Addr.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown_Slave_Addr.TabIndex = 2
        '
        'RichTextBox_Display
        '
        Me.RichTextBox_Display.Location = New System.Drawing.Point(45, 304)
        Me.RichTextBox_Display.Name = "RichTextBox_Display"
        Me.RichTextBox_Display.Size = New System.Drawing.Size(275, 142)
        Me.RichTextBox_Display.TabIndex = 2
        Me.RichTextBox_Display.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton_Auto)
        Me.GroupBox2.Controls.Add(Me.RadioButton_Interactive)
        Me.GroupBox2.Controls.Add(Me.RadioButton_Default)
        Me.GroupBox2.Location = New System.Drawing.Point(56, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(253, 48)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mode"
        '
        'RadioButton_Auto
        '
        Me.RadioButton_Auto.AutoSize = True
        Me.RadioButton_Auto.Location = New System.Drawing.Point(184, 19)
        Me.RadioButton_Auto.Name = "RadioButton_Auto"
        Me.RadioButton_Auto.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton_Auto.TabIndex = 2
        Me.RadioButton_Auto.Text = "Auto"
        Me.RadioButton_Auto.UseVisualStyleBackColor = True
        '
        'RadioButton_Interactive
        '
        Me.RadioButton_Interactive.AutoSize = True
        Me.RadioButton_Interactive.Location = New System.Drawing.Point(95, 19)
        Me.RadioButton_Interactive.Name = "RadioButton_Interactive"
        Me.RadioButton_Interactive.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton_Interactive.TabIndex = 1
        Me.RadioButton_Interactive.Text = "Interactive"
        Me.RadioButton_Interactive.UseVisualStyleBackColor = True
        '
        'RadioButton_Default
        '
        Me.RadioButton_Default.AutoSize = True
        Me.RadioButton_Default.Location = New System.Drawing.Point(22, 19)
        Me.RadioButton_Default.Name = "RadioButton_Default"
        Me.RadioButton_Default.Size = New System.Drawing.Size(59, 17)
        Me.RadioButton_Default.TabIndex = 0
        Me.RadioButton_Default.Text = "Default"
        Me.RadioButton_Default.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox_Default_Bytes_1_N)
        Me.GroupBox3.Controls.Add(Me.TextBox_Default_Byte_0)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(56, 137)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(253, 51)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Default"
        '
        'TextBox_Default_Bytes_1_N
        '
        Me.TextBox_Default_Bytes_1_N.Location = New System.Drawing.Point(177, 22)
        Me.TextBox_Default_Bytes_1_N.Name = "TextBox_Default_Bytes_1_N"
        Me.TextBox_Default_Bytes_1_N.Size = New System.Drawing.Size(30, 20)
        Me.TextBox_Default_Bytes_1_N.TabIndex = 6
        '
        'TextBox_Default_Byte_0
        '
        Me.TextBox_Default_Byte_0.Location = New System.Drawing.Point(71, 22)
        Me.TextBox_Default_Byte_0.Name = "TextBox_Default_Byte_0"
        Me.TextBox_Default_Byte_0.Size = New System.Drawing.Size(30, 20)
        Me.TextBox_Default_Byte_0.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(119, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Bytes 1-N"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Byte 0"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox_Interactive_Read_1)
        Me.GroupBox4.Controls.Add(Me.TextBox_Interactive_Read_0)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TextBox_Interactive_Receive)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(56, 195)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(253, 87)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Interactive"
        '
        'TextBox_Interactive_Read_1
        '
        Me.TextBox_Interactive_Read_1.Location = New System.Drawing.Point(172, 51)
        Me.TextBox_Interactive_Read_1.Name = "TextBox_Interactive_Read_1"
        Me.TextBox_Interactive_Read_1.Size = New System.Drawing.Size(30, 20)
        Me.TextBox_Interactive_Read_1.TabIndex = 9
        '
        'TextBox_Interactive_Read_0
        '
        Me.TextBox_Interactive_Read_0.Location = New System.Drawing.Point(136, 51)
        Me.TextBox_Interactive_Read_0.Name = "TextBox_Interactive_Read_0"
        Me.TextBox_Interactive_Read_0.Size = New System.Drawing.Size(30, 20)
        Me.TextBox_Interactive_Read_0.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Read (2 bytes)"
        '
        'TextBox_Interactive_Receive
        '
        Me.TextBox_Interactive_Receive.Location = New System.Drawing.Point(136, 24)
        Me.TextBox_Interactive_Receive.Name = "TextBox_Interactive_Receive"
        Me.TextBox_Interactive_Receive.Size = New System.Drawing.Size(30, 20)
        Me.TextBox_Interactive_Receive.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Receive (1 byte)"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 467)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.RichTextBox_Display)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.NumericUpDown_Slave_Addr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Apply_Addr As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown_Slave_Addr As System.Windows.Forms.NumericUpDown
    Friend WithEvents RichTextBox_Display As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Auto As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Interactive As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Default As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Default_Byte_0 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Default_Bytes_1_N As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Interactive_Read_1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Interactive_Read_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Interactive_Receive As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
