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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Size = New System.Drawing.Size(624, 360)
        '
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage1.Text = "Performance"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        '
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage2.Text = "Clocks / IDs"
        Me.TabControl1.Controls.Add(Me.TabPage2)
        '
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage3.Text = "Options"
        Me.TabControl1.Controls.Add(Me.TabPage3)
        '
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage4.Text = "EEPROM"
        Me.TabControl1.Controls.Add(Me.TabPage4)
        '
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Size = New System.Drawing.Size(190, 72)
        Me.GroupBox1.Text = "Read Prefetch (0xD6)"
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        '
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton4.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Text = "Enabled"
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        '
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton5.Location = New System.Drawing.Point(12, 44)
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Text = "Disabled"
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        '
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox2.Location = New System.Drawing.Point(8, 88)
        Me.GroupBox2.Size = New System.Drawing.Size(190, 96)
        Me.GroupBox2.Text = "Completion Cache Write (0xE8)"
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        '
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton1.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Text = "Mode 00"
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        '
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton2.Location = New System.Drawing.Point(12, 44)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Text = "Mode 01"
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        '
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton3.Location = New System.Drawing.Point(12, 68)
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Text = "Mode 10"
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        '
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label1.Location = New System.Drawing.Point(210, 6)
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Request Count Limit (0xE9)"
        Me.TabPage1.Controls.Add(Me.Label1)
        '
        Me.TrackBar3 = New System.Windows.Forms.TrackBar
        Me.TrackBar3.Location = New System.Drawing.Point(210, 22)
        Me.TrackBar3.Size = New System.Drawing.Size(396, 45)
        Me.TrackBar3.Maximum = 255
        Me.TrackBar3.TickFrequency = 16
        Me.TabPage1.Controls.Add(Me.TrackBar3)
        '
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label2.Location = New System.Drawing.Point(210, 70)
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Cache Timer Transfer Limit (0xEA)"
        Me.TabPage1.Controls.Add(Me.Label2)
        '
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.TrackBar1.Location = New System.Drawing.Point(210, 86)
        Me.TrackBar1.Size = New System.Drawing.Size(396, 45)
        Me.TrackBar1.Maximum = 255
        Me.TrackBar1.TickFrequency = 16
        Me.TabPage1.Controls.Add(Me.TrackBar1)
        '
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label3.Location = New System.Drawing.Point(210, 134)
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Request Length Limit (0xE8)"
        Me.TabPage1.Controls.Add(Me.Label3)
        '
        Me.TrackBar2 = New System.Windows.Forms.TrackBar
        Me.TrackBar2.Location = New System.Drawing.Point(210, 150)
        Me.TrackBar2.Size = New System.Drawing.Size(396, 45)
        Me.TrackBar2.Maximum = 7
        Me.TrackBar2.TickFrequency = 1
        Me.TabPage1.Controls.Add(Me.TrackBar2)
        '
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label4.Location = New System.Drawing.Point(210, 198)
        Me.Label4.AutoSize = True
        Me.Label4.Text = "Cache Timer Upper Limit (0xEE)"
        Me.TabPage1.Controls.Add(Me.Label4)
        '
        Me.TrackBar5 = New System.Windows.Forms.TrackBar
        Me.TrackBar5.Location = New System.Drawing.Point(210, 214)
        Me.TrackBar5.Size = New System.Drawing.Size(330, 45)
        Me.TrackBar5.Maximum = 65535
        Me.TrackBar5.TickFrequency = 4096
        Me.TabPage1.Controls.Add(Me.TrackBar5)
        '
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button5.Location = New System.Drawing.Point(546, 214)
        Me.Button5.Size = New System.Drawing.Size(60, 24)
        Me.Button5.Text = "448"
        Me.TabPage1.Controls.Add(Me.Button5)
        '
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label5.Location = New System.Drawing.Point(210, 262)
        Me.Label5.AutoSize = True
        Me.Label5.Text = "Cache Timer Lower Limit (0xEC)"
        Me.TabPage1.Controls.Add(Me.Label5)
        '
        Me.TrackBar4 = New System.Windows.Forms.TrackBar
        Me.TrackBar4.Location = New System.Drawing.Point(210, 278)
        Me.TrackBar4.Size = New System.Drawing.Size(396, 45)
        Me.TrackBar4.Maximum = 65535
        Me.TrackBar4.TickFrequency = 4096
        Me.TabPage1.Controls.Add(Me.TrackBar4)
        '
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Size = New System.Drawing.Size(280, 224)
        Me.GroupBox3.Text = "Downstream PCI Clocks (0xD8)"
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        '
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox1.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Text = "Disable clock 0"
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        '
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox2.Location = New System.Drawing.Point(12, 44)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Text = "Disable clock 1"
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        '
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox3.Location = New System.Drawing.Point(12, 68)
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Text = "Disable clock 2"
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        '
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox4.Location = New System.Drawing.Point(12, 92)
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Text = "Disable clock 3"
        Me.GroupBox3.Controls.Add(Me.CheckBox4)
        '
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox5.Location = New System.Drawing.Point(12, 116)
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Text = "Disable clock 4"
        Me.GroupBox3.Controls.Add(Me.CheckBox5)
        '
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox6.Location = New System.Drawing.Point(12, 140)
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Text = "Disable clock 5"
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        '
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox7.Location = New System.Drawing.Point(12, 164)
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Text = "Disable clock 6"
        Me.GroupBox3.Controls.Add(Me.CheckBox7)
        '
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button6.Location = New System.Drawing.Point(12, 190)
        Me.Button6.Size = New System.Drawing.Size(84, 24)
        Me.Button6.Text = "Apply"
        Me.GroupBox3.Controls.Add(Me.Button6)
        '
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox4.Location = New System.Drawing.Point(300, 8)
        Me.GroupBox4.Size = New System.Drawing.Size(306, 96)
        Me.GroupBox4.Text = "Subsystem IDs"
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        '
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label6.Location = New System.Drawing.Point(12, 24)
        Me.Label6.AutoSize = True
        Me.Label6.Text = "SSID (0x46)"
        Me.GroupBox4.Controls.Add(Me.Label6)
        '
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox7.Location = New System.Drawing.Point(90, 20)
        Me.TextBox7.Size = New System.Drawing.Size(60, 20)
        Me.TextBox7.MaxLength = 4
        Me.GroupBox4.Controls.Add(Me.TextBox7)
        '
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.Location = New System.Drawing.Point(150, 18)
        Me.Panel1.Size = New System.Drawing.Size(154, 24)
        Me.GroupBox4.Controls.Add(Me.Panel1)
        '
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.RadioButton12.Location = New System.Drawing.Point(0, 2)
        Me.RadioButton12.Size = New System.Drawing.Size(80, 20)
        Me.RadioButton12.Text = "EEPROM"
        Me.Panel1.Controls.Add(Me.RadioButton12)
        '
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.RadioButton13.Location = New System.Drawing.Point(80, 2)
        Me.RadioButton13.Size = New System.Drawing.Size(80, 20)
        Me.RadioButton13.Text = "Register"
        Me.Panel1.Controls.Add(Me.RadioButton13)
        '
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label7.Location = New System.Drawing.Point(12, 64)
        Me.Label7.AutoSize = True
        Me.Label7.Text = "SSVID (0x44)"
        Me.GroupBox4.Controls.Add(Me.Label7)
        '
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox8.Location = New System.Drawing.Point(90, 60)
        Me.TextBox8.Size = New System.Drawing.Size(60, 20)
        Me.TextBox8.MaxLength = 4
        Me.GroupBox4.Controls.Add(Me.TextBox8)
        '
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel2.Location = New System.Drawing.Point(150, 58)
        Me.Panel2.Size = New System.Drawing.Size(154, 24)
        Me.GroupBox4.Controls.Add(Me.Panel2)
        '
        Me.RadioButton14 = New System.Windows.Forms.RadioButton
        Me.RadioButton14.Location = New System.Drawing.Point(0, 2)
        Me.RadioButton14.Size = New System.Drawing.Size(80, 20)
        Me.RadioButton14.Text = "EEPROM"
        Me.Panel2.Controls.Add(Me.RadioButton14)
        '
        Me.RadioButton15 = New System.Windows.Forms.RadioButton
        Me.RadioButton15.Location = New System.Drawing.Point(80, 2)
        Me.RadioButton15.Size = New System.Drawing.Size(80, 20)
        Me.RadioButton15.Text = "Register"
        Me.Panel2.Controls.Add(Me.RadioButton15)
        '
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton8.Location = New System.Drawing.Point(8, 10)
        Me.RadioButton8.AutoSize = True
        Me.TabPage3.Controls.Add(Me.RadioButton8)
        '
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox1.Location = New System.Drawing.Point(40, 8)
        Me.TabPage3.Controls.Add(Me.ComboBox1)
        '
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton6.Location = New System.Drawing.Point(8, 42)
        Me.RadioButton6.AutoSize = True
        Me.TabPage3.Controls.Add(Me.RadioButton6)
        '
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox2.Location = New System.Drawing.Point(40, 40)
        Me.TabPage3.Controls.Add(Me.ComboBox2)
        '
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox3.Location = New System.Drawing.Point(180, 40)
        Me.TabPage3.Controls.Add(Me.ComboBox3)
        '
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton9.Location = New System.Drawing.Point(8, 74)
        Me.RadioButton9.AutoSize = True
        Me.TabPage3.Controls.Add(Me.RadioButton9)
        '
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox4.Location = New System.Drawing.Point(40, 72)
        Me.TabPage3.Controls.Add(Me.ComboBox4)
        '
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox5.Location = New System.Drawing.Point(180, 72)
        Me.TabPage3.Controls.Add(Me.ComboBox5)
        '
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ListView1.Location = New System.Drawing.Point(8, 8)
        Me.ListView1.Size = New System.Drawing.Size(240, 318)
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.FullRowSelect = True
        Me.ListView1.MultiSelect = False
        Me.ListView1.HideSelection = False
        Me.TabPage4.Controls.Add(Me.ListView1)
        '
        Me.ListView1.Columns.Add("Address", 120)
        Me.ListView1.Columns.Add("Data", 90)
        '
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.GroupBox18.Location = New System.Drawing.Point(260, 8)
        Me.GroupBox18.Size = New System.Drawing.Size(346, 110)
        Me.GroupBox18.Text = "Selected Byte"
        Me.TabPage4.Controls.Add(Me.GroupBox18)
        '
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label8.Location = New System.Drawing.Point(12, 24)
        Me.Label8.AutoSize = True
        Me.Label8.Text = "Address"
        Me.GroupBox18.Controls.Add(Me.Label8)
        '
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox9.Location = New System.Drawing.Point(110, 20)
        Me.TextBox9.Size = New System.Drawing.Size(60, 20)
        Me.TextBox9.ReadOnly = True
        Me.GroupBox18.Controls.Add(Me.TextBox9)
        '
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label9.Location = New System.Drawing.Point(12, 52)
        Me.Label9.AutoSize = True
        Me.Label9.Text = "Current Value"
        Me.GroupBox18.Controls.Add(Me.Label9)
        '
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox10.Location = New System.Drawing.Point(110, 48)
        Me.TextBox10.Size = New System.Drawing.Size(60, 20)
        Me.TextBox10.ReadOnly = True
        Me.GroupBox18.Controls.Add(Me.TextBox10)
        '
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label10.Location = New System.Drawing.Point(12, 80)
        Me.Label10.AutoSize = True
        Me.Label10.Text = "New Value"
        Me.GroupBox18.Controls.Add(Me.Label10)
        '
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox11.Location = New System.Drawing.Point(110, 76)
        Me.TextBox11.Size = New System.Drawing.Size(60, 20)
        Me.TextBox11.MaxLength = 2
        Me.GroupBox18.Controls.Add(Me.TextBox11)
        '
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button9.Location = New System.Drawing.Point(250, 74)
        Me.Button9.Size = New System.Drawing.Size(84, 24)
        Me.Button9.Text = "Write"
        Me.GroupBox18.Controls.Add(Me.Button9)
        '
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.GroupBox20.Location = New System.Drawing.Point(260, 126)
        Me.GroupBox20.Size = New System.Drawing.Size(346, 56)
        Me.GroupBox20.Text = "EEPROM"
        Me.TabPage4.Controls.Add(Me.GroupBox20)
        '
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button8.Location = New System.Drawing.Point(12, 20)
        Me.Button8.Size = New System.Drawing.Size(84, 24)
        Me.Button8.Text = "Reload"
        Me.GroupBox20.Controls.Add(Me.Button8)
        '
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button10.Location = New System.Drawing.Point(260, 190)
        Me.Button10.Size = New System.Drawing.Size(120, 24)
        Me.Button10.Text = "Save Session"
        Me.TabPage4.Controls.Add(Me.Button10)
        '
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button11.Location = New System.Drawing.Point(390, 190)
        Me.Button11.Size = New System.Drawing.Size(120, 24)
        Me.Button11.Text = "View Changes"
        Me.TabPage4.Controls.Add(Me.Button11)
        '
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox12.Location = New System.Drawing.Point(260, 222)
        Me.TextBox12.Size = New System.Drawing.Size(346, 20)
        Me.TextBox12.ReadOnly = True
        Me.TabPage4.Controls.Add(Me.TextBox12)
        '
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox6.Location = New System.Drawing.Point(8, 376)
        Me.TextBox6.Size = New System.Drawing.Size(624, 176)
        Me.TextBox6.Multiline = True
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TextBox6)
        Me.ClientSize = New System.Drawing.Size(640, 560)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Text = "XIO2001 Performance Tuner"
    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBar3 As System.Windows.Forms.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TrackBar5 As System.Windows.Forms.TrackBar
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TrackBar4 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
End Class
