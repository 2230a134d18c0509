<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'The pictures are blank placeholders: Form1_Load cuts its tiles from them until the user loads
    'art of their own.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.PictureBox25 = New System.Windows.Forms.PictureBox()
        Me.PictureBox26 = New System.Windows.Forms.PictureBox()
        Me.PictureBox27 = New System.Windows.Forms.PictureBox()
        Me.PictureBox28 = New System.Windows.Forms.PictureBox()
        Me.PictureBox29 = New System.Windows.Forms.PictureBox()
        Me.PictureBox30 = New System.Windows.Forms.PictureBox()
        Me.PictureBox31 = New System.Windows.Forms.PictureBox()
        Me.PictureBox32 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        'Button1
        Me.Button1.Location = New System.Drawing.Point(8, 8)
        Me.Button1.Size = New System.Drawing.Size(150, 26)
        Me.Controls.Add(Me.Button1)
        Me.Button4.Location = New System.Drawing.Point(164, 8)
        Me.Button4.Size = New System.Drawing.Size(150, 26)
        Me.Controls.Add(Me.Button4)
        Me.ComboBox2.Location = New System.Drawing.Point(472, 10)
        Me.ComboBox2.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"English", "Indonesian", "Chinese", "Tagalog", "Japanese"})
        Me.Controls.Add(Me.ComboBox2)
        Me.TabControl1.Location = New System.Drawing.Point(8, 40)
        Me.TabControl1.Size = New System.Drawing.Size(584, 440)
        Me.Controls.Add(Me.TabControl1)
        'TabPage1 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage1)
        'TabPage2 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage2)
        'TabPage3 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage3)
        'TabPage4 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage4)
        'TabPage5 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage5)
        'TabPage6 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage6)
        'TabPage7 and its controls
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Size = New System.Drawing.Size(256, 192)
        Me.PictureBox1.Image = New System.Drawing.Bitmap(256, 192)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 208)
        Me.PictureBox2.Size = New System.Drawing.Size(256, 192)
        Me.PictureBox2.Image = New System.Drawing.Bitmap(256, 192)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.Button2.Location = New System.Drawing.Point(280, 8)
        Me.Button2.Size = New System.Drawing.Size(200, 26)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.Button3.Location = New System.Drawing.Point(280, 208)
        Me.Button3.Size = New System.Drawing.Size(200, 26)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.Label16.Location = New System.Drawing.Point(8, 8)
        Me.Label16.Size = New System.Drawing.Size(140, 16)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.PictureBox3.Location = New System.Drawing.Point(8, 28)
        Me.PictureBox3.Size = New System.Drawing.Size(128, 192)
        Me.PictureBox3.Image = New System.Drawing.Bitmap(128, 192)
        Me.TabPage2.Controls.Add(Me.PictureBox3)
        Me.Label14.Location = New System.Drawing.Point(160, 8)
        Me.Label14.Size = New System.Drawing.Size(90, 16)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.Label15.Location = New System.Drawing.Point(250, 8)
        Me.Label15.Size = New System.Drawing.Size(90, 16)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.PictureBox4.Location = New System.Drawing.Point(160, 28)
        Me.PictureBox4.Size = New System.Drawing.Size(64, 64)
        Me.TabPage2.Controls.Add(Me.PictureBox4)
        Me.PictureBox5.Location = New System.Drawing.Point(250, 28)
        Me.PictureBox5.Size = New System.Drawing.Size(64, 64)
        Me.TabPage2.Controls.Add(Me.PictureBox5)
        Me.PictureBox6.Location = New System.Drawing.Point(160, 100)
        Me.PictureBox6.Size = New System.Drawing.Size(64, 64)
        Me.TabPage2.Controls.Add(Me.PictureBox6)
        Me.PictureBox7.Location = New System.Drawing.Point(250, 100)
        Me.PictureBox7.Size = New System.Drawing.Size(64, 64)
        Me.TabPage2.Controls.Add(Me.PictureBox7)
        Me.PictureBox8.Location = New System.Drawing.Point(160, 172)
        Me.PictureBox8.Size = New System.Drawing.Size(64, 64)
        Me.TabPage2.Controls.Add(Me.PictureBox8)
        Me.PictureBox9.Location = New System.Drawing.Point(250, 172)
        Me.PictureBox9.Size = New System.Drawing.Size(64, 64)
        Me.TabPage2.Controls.Add(Me.PictureBox9)
        Me.Button12.Location = New System.Drawing.Point(350, 28)
        Me.Button12.Size = New System.Drawing.Size(220, 26)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.Button14.Location = New System.Drawing.Point(350, 60)
        Me.Button14.Size = New System.Drawing.Size(220, 26)
        Me.TabPage2.Controls.Add(Me.Button14)
        Me.Button15.Location = New System.Drawing.Point(350, 92)
        Me.Button15.Size = New System.Drawing.Size(220, 26)
        Me.TabPage2.Controls.Add(Me.Button15)
        Me.Label12.Location = New System.Drawing.Point(350, 140)
        Me.Label12.Size = New System.Drawing.Size(220, 16)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.Button13.Location = New System.Drawing.Point(350, 160)
        Me.Button13.Size = New System.Drawing.Size(24, 22)
        Me.TabPage2.Controls.Add(Me.Button13)
        Me.TextBox11.Location = New System.Drawing.Point(380, 161)
        Me.TextBox11.Size = New System.Drawing.Size(70, 20)
        Me.TabPage2.Controls.Add(Me.TextBox11)
        Me.Label13.Location = New System.Drawing.Point(456, 160)
        Me.Label13.Size = New System.Drawing.Size(22, 22)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.Label17.Location = New System.Drawing.Point(8, 8)
        Me.Label17.Size = New System.Drawing.Size(140, 16)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.PictureBox16.Location = New System.Drawing.Point(8, 28)
        Me.PictureBox16.Size = New System.Drawing.Size(32, 48)
        Me.PictureBox16.Image = New System.Drawing.Bitmap(32, 48)
        Me.TabPage3.Controls.Add(Me.PictureBox16)
        Me.Label24.Location = New System.Drawing.Point(160, 8)
        Me.Label24.Size = New System.Drawing.Size(90, 16)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.Label23.Location = New System.Drawing.Point(250, 8)
        Me.Label23.Size = New System.Drawing.Size(90, 16)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.PictureBox10.Location = New System.Drawing.Point(160, 28)
        Me.PictureBox10.Size = New System.Drawing.Size(16, 16)
        Me.TabPage3.Controls.Add(Me.PictureBox10)
        Me.PictureBox11.Location = New System.Drawing.Point(250, 28)
        Me.PictureBox11.Size = New System.Drawing.Size(16, 16)
        Me.TabPage3.Controls.Add(Me.PictureBox11)
        Me.PictureBox12.Location = New System.Drawing.Point(160, 52)
        Me.PictureBox12.Size = New System.Drawing.Size(16, 16)
        Me.TabPage3.Controls.Add(Me.PictureBox12)
        Me.PictureBox13.Location = New System.Drawing.Point(250, 52)
        Me.PictureBox13.Size = New System.Drawing.Size(16, 16)
        Me.TabPage3.Controls.Add(Me.PictureBox13)
        Me.PictureBox14.Location = New System.Drawing.Point(160, 76)
        Me.PictureBox14.Size = New System.Drawing.Size(16, 16)
        Me.TabPage3.Controls.Add(Me.PictureBox14)
        Me.PictureBox15.Location = New System.Drawing.Point(250, 76)
        Me.PictureBox15.Size = New System.Drawing.Size(16, 16)
        Me.TabPage3.Controls.Add(Me.PictureBox15)
        Me.Button16.Location = New System.Drawing.Point(350, 28)
        Me.Button16.Size = New System.Drawing.Size(220, 26)
        Me.TabPage3.Controls.Add(Me.Button16)
        Me.Button19.Location = New System.Drawing.Point(350, 60)
        Me.Button19.Size = New System.Drawing.Size(220, 26)
        Me.TabPage3.Controls.Add(Me.Button19)
        Me.Label21.Location = New System.Drawing.Point(350, 140)
        Me.Label21.Size = New System.Drawing.Size(220, 16)
        Me.TabPage3.Controls.Add(Me.Label21)
        Me.Button18.Location = New System.Drawing.Point(350, 160)
        Me.Button18.Size = New System.Drawing.Size(24, 22)
        Me.TabPage3.Controls.Add(Me.Button18)
        Me.TextBox12.Location = New System.Drawing.Point(380, 161)
        Me.TextBox12.Size = New System.Drawing.Size(70, 20)
        Me.TabPage3.Controls.Add(Me.TextBox12)
        Me.Label20.Location = New System.Drawing.Point(456, 160)
        Me.Label20.Size = New System.Drawing.Size(22, 22)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.Label18.Location = New System.Drawing.Point(8, 8)
        Me.Label18.Size = New System.Drawing.Size(140, 16)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.PictureBox18.Location = New System.Drawing.Point(8, 28)
        Me.PictureBox18.Size = New System.Drawing.Size(8, 64)
        Me.PictureBox18.Image = New System.Drawing.Bitmap(8, 64)
        Me.TabPage4.Controls.Add(Me.PictureBox18)
        Me.PictureBox17.Location = New System.Drawing.Point(160, 28)
        Me.PictureBox17.Size = New System.Drawing.Size(8, 64)
        Me.TabPage4.Controls.Add(Me.PictureBox17)
        Me.Button17.Location = New System.Drawing.Point(350, 28)
        Me.Button17.Size = New System.Drawing.Size(220, 26)
        Me.TabPage4.Controls.Add(Me.Button17)
        Me.Button21.Location = New System.Drawing.Point(350, 60)
        Me.Button21.Size = New System.Drawing.Size(220, 26)
        Me.TabPage4.Controls.Add(Me.Button21)
        Me.Label22.Location = New System.Drawing.Point(350, 140)
        Me.Label22.Size = New System.Drawing.Size(220, 16)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.Button20.Location = New System.Drawing.Point(350, 160)
        Me.Button20.Size = New System.Drawing.Size(24, 22)
        Me.TabPage4.Controls.Add(Me.Button20)
        Me.TextBox13.Location = New System.Drawing.Point(380, 161)
        Me.TextBox13.Size = New System.Drawing.Size(70, 20)
        Me.TabPage4.Controls.Add(Me.TextBox13)
        Me.Label19.Location = New System.Drawing.Point(456, 160)
        Me.Label19.Size = New System.Drawing.Size(22, 22)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label5)
        Me.Button5.Location = New System.Drawing.Point(232, 12)
        Me.Button5.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button5)
        Me.TextBox4.Location = New System.Drawing.Point(262, 13)
        Me.TextBox4.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox4)
        Me.Label4.Location = New System.Drawing.Point(8, 44)
        Me.Label4.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label4)
        Me.Button6.Location = New System.Drawing.Point(232, 40)
        Me.Button6.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button6)
        Me.TextBox5.Location = New System.Drawing.Point(262, 41)
        Me.TextBox5.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox5)
        Me.Label6.Location = New System.Drawing.Point(8, 72)
        Me.Label6.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label6)
        Me.Button7.Location = New System.Drawing.Point(232, 68)
        Me.Button7.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button7)
        Me.TextBox6.Location = New System.Drawing.Point(262, 69)
        Me.TextBox6.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox6)
        Me.Label8.Location = New System.Drawing.Point(8, 100)
        Me.Label8.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label8)
        Me.Button8.Location = New System.Drawing.Point(232, 96)
        Me.Button8.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button8)
        Me.TextBox7.Location = New System.Drawing.Point(262, 97)
        Me.TextBox7.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox7)
        Me.Label7.Location = New System.Drawing.Point(8, 128)
        Me.Label7.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label7)
        Me.Button9.Location = New System.Drawing.Point(232, 124)
        Me.Button9.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button9)
        Me.TextBox8.Location = New System.Drawing.Point(262, 125)
        Me.TextBox8.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox8)
        Me.Label9.Location = New System.Drawing.Point(8, 156)
        Me.Label9.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.Button10.Location = New System.Drawing.Point(232, 152)
        Me.Button10.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button10)
        Me.TextBox9.Location = New System.Drawing.Point(262, 153)
        Me.TextBox9.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox9)
        Me.Label10.Location = New System.Drawing.Point(8, 184)
        Me.Label10.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.Button11.Location = New System.Drawing.Point(232, 180)
        Me.Button11.Size = New System.Drawing.Size(24, 22)
        Me.TabPage5.Controls.Add(Me.Button11)
        Me.TextBox10.Location = New System.Drawing.Point(262, 181)
        Me.TextBox10.Size = New System.Drawing.Size(70, 20)
        Me.TabPage5.Controls.Add(Me.TextBox10)
        Me.Label11.Location = New System.Drawing.Point(8, 212)
        Me.Label11.Size = New System.Drawing.Size(220, 16)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.ComboBox1.Location = New System.Drawing.Point(232, 208)
        Me.ComboBox1.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.TabPage5.Controls.Add(Me.ComboBox1)
        Me.Label1.Location = New System.Drawing.Point(8, 14)
        Me.Label1.Size = New System.Drawing.Size(140, 16)
        Me.TabPage6.Controls.Add(Me.Label1)
        Me.TextBox1.Location = New System.Drawing.Point(150, 12)
        Me.TextBox1.Size = New System.Drawing.Size(250, 20)
        Me.TabPage6.Controls.Add(Me.TextBox1)
        Me.Label2.Location = New System.Drawing.Point(8, 44)
        Me.Label2.Size = New System.Drawing.Size(140, 16)
        Me.TabPage6.Controls.Add(Me.Label2)
        Me.TextBox2.Location = New System.Drawing.Point(150, 42)
        Me.TextBox2.Size = New System.Drawing.Size(250, 20)
        Me.TabPage6.Controls.Add(Me.TextBox2)
        Me.Label3.Location = New System.Drawing.Point(8, 74)
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.TabPage6.Controls.Add(Me.Label3)
        Me.TextBox3.Location = New System.Drawing.Point(150, 72)
        Me.TextBox3.Size = New System.Drawing.Size(250, 20)
        Me.TabPage6.Controls.Add(Me.TextBox3)
        Me.LinkLabel1.Location = New System.Drawing.Point(8, 110)
        Me.LinkLabel1.Size = New System.Drawing.Size(250, 16)
        Me.LinkLabel1.Text = "www.cartridge-site.example"
        Me.TabPage6.Controls.Add(Me.LinkLabel1)
        'PictureBox19
        Me.PictureBox19.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox19.Size = New System.Drawing.Size(256, 192)
        Me.TabPage7.Controls.Add(Me.PictureBox19)
        Me.PictureBox20.Location = New System.Drawing.Point(8, 208)
        Me.PictureBox20.Size = New System.Drawing.Size(256, 192)
        Me.TabPage7.Controls.Add(Me.PictureBox20)
        'GroupBox1 and its controls
        Me.GroupBox1.Location = New System.Drawing.Point(280, 8)
        Me.GroupBox1.Size = New System.Drawing.Size(220, 176)
        Me.TabPage7.Controls.Add(Me.GroupBox1)
        Me.RadioButton1.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton1.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton1.Checked = True
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.RadioButton2.Location = New System.Drawing.Point(10, 45)
        Me.RadioButton2.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.RadioButton3.Location = New System.Drawing.Point(10, 70)
        Me.RadioButton3.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.RadioButton4.Location = New System.Drawing.Point(10, 95)
        Me.RadioButton4.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.RadioButton5.Location = New System.Drawing.Point(10, 120)
        Me.RadioButton5.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.RadioButton6.Location = New System.Drawing.Point(10, 145)
        Me.RadioButton6.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        'GroupBox2 and its controls
        Me.GroupBox2.Location = New System.Drawing.Point(280, 200)
        Me.GroupBox2.Size = New System.Drawing.Size(220, 136)
        Me.TabPage7.Controls.Add(Me.GroupBox2)
        Me.RadioButton7.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton7.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton7.Checked = True
        Me.GroupBox2.Controls.Add(Me.RadioButton7)
        Me.RadioButton8.Location = New System.Drawing.Point(10, 45)
        Me.RadioButton8.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox2.Controls.Add(Me.RadioButton8)
        Me.RadioButton9.Location = New System.Drawing.Point(10, 70)
        Me.RadioButton9.Size = New System.Drawing.Size(200, 22)
        Me.GroupBox2.Controls.Add(Me.RadioButton9)
        Me.Button22.Location = New System.Drawing.Point(10, 100)
        Me.Button22.Size = New System.Drawing.Size(200, 26)
        Me.GroupBox2.Controls.Add(Me.Button22)
        Me.PictureBox21.Location = New System.Drawing.Point(510, 8)
        Me.PictureBox21.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox21.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox21.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox21)
        Me.PictureBox22.Location = New System.Drawing.Point(546, 8)
        Me.PictureBox22.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox22.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox22.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox22)
        Me.PictureBox23.Location = New System.Drawing.Point(510, 44)
        Me.PictureBox23.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox23.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox23.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox23)
        Me.PictureBox24.Location = New System.Drawing.Point(546, 44)
        Me.PictureBox24.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox24.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox24.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox24)
        Me.PictureBox25.Location = New System.Drawing.Point(510, 80)
        Me.PictureBox25.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox25.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox25.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox25)
        Me.PictureBox26.Location = New System.Drawing.Point(546, 80)
        Me.PictureBox26.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox26.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox26.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox26)
        Me.PictureBox27.Location = New System.Drawing.Point(510, 116)
        Me.PictureBox27.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox27.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox27.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox27)
        Me.PictureBox28.Location = New System.Drawing.Point(546, 116)
        Me.PictureBox28.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox28.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox28.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox28)
        Me.PictureBox29.Location = New System.Drawing.Point(510, 152)
        Me.PictureBox29.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox29.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox29.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox29)
        Me.PictureBox30.Location = New System.Drawing.Point(546, 152)
        Me.PictureBox30.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox30.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox30.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox30)
        Me.PictureBox31.Location = New System.Drawing.Point(510, 188)
        Me.PictureBox31.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox31.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox31.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox31)
        Me.PictureBox32.Location = New System.Drawing.Point(546, 188)
        Me.PictureBox32.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox32.Image = New System.Drawing.Bitmap(32, 32)
        Me.PictureBox32.Visible = False
        Me.TabPage7.Controls.Add(Me.PictureBox32)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(600, 488)
        Me.Text = "DSLite Skin Editor"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox22 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox23 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox24 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox25 As System.Windows.Forms.PictureBox
End Class
