<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel11 = New System.Windows.Forms.LinkLabel()
        Me.Instruction = New System.Windows.Forms.TextBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.versionCheckTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label101)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Label102)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.Label103)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.CheckBox4)
        Me.TabPage1.Controls.Add(Me.CheckBox5)
        Me.TabPage1.Controls.Add(Me.ComboBox5)
        Me.TabPage1.Controls.Add(Me.ComboBox6)
        Me.TabPage1.Controls.Add(Me.ComboBox7)
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Controls.Add(Me.Label104)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.Label105)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label106)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Label107)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.Label108)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.Label109)
        Me.TabPage1.Controls.Add(Me.TextBox7)
        Me.TabPage1.Controls.Add(Me.Label110)
        Me.TabPage1.Controls.Add(Me.ComboBox2)
        Me.TabPage1.Controls.Add(Me.Label111)
        Me.TabPage1.Controls.Add(Me.ComboBox3)
        Me.TabPage1.Controls.Add(Me.Label112)
        Me.TabPage1.Controls.Add(Me.ComboBox4)
        Me.TabPage1.Controls.Add(Me.Label113)
        Me.TabPage1.Controls.Add(Me.TextBox8)
        Me.TabPage1.Controls.Add(Me.Label114)
        Me.TabPage1.Controls.Add(Me.TextBox9)
        Me.TabPage1.Controls.Add(Me.Label115)
        Me.TabPage1.Controls.Add(Me.TextBox10)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Label116)
        Me.TabPage1.Controls.Add(Me.TextBox11)
        Me.TabPage1.Controls.Add(Me.Label117)
        Me.TabPage1.Controls.Add(Me.TextBox12)
        Me.TabPage1.Controls.Add(Me.CheckBox2)
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.Label118)
        Me.TabPage1.Controls.Add(Me.Label46)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.LinkLabel1)
        Me.TabPage1.Controls.Add(Me.LinkLabel7)
        Me.TabPage1.Controls.Add(Me.LinkLabel2)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.LinkLabel3)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.LinkLabel10)
        Me.TabPage1.Controls.Add(Me.LinkLabel11)
        Me.TabPage1.Controls.Add(Me.Instruction)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Items"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ListBox2)
        Me.TabPage2.Controls.Add(Me.Label119)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label120)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label121)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label122)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.Label123)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.Label124)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Label125)
        Me.TabPage2.Controls.Add(Me.Label39)
        Me.TabPage2.Controls.Add(Me.Label126)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.Label127)
        Me.TabPage2.Controls.Add(Me.Label40)
        Me.TabPage2.Controls.Add(Me.Label128)
        Me.TabPage2.Controls.Add(Me.Label41)
        Me.TabPage2.Controls.Add(Me.DataGridView1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(776, 546)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Inventory"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label129)
        Me.TabPage3.Controls.Add(Me.LinkLabel4)
        Me.TabPage3.Controls.Add(Me.Label130)
        Me.TabPage3.Controls.Add(Me.LinkLabel5)
        Me.TabPage3.Controls.Add(Me.Label131)
        Me.TabPage3.Controls.Add(Me.LinkLabel6)
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Controls.Add(Me.LinkLabel9)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Settings"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DataGridView2)
        Me.TabPage4.Controls.Add(Me.Label132)
        Me.TabPage4.Controls.Add(Me.TextBox14)
        Me.TabPage4.Controls.Add(Me.Button5)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Locations"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(6, 11)
        Me.Label101.Name = "Label101"
        Me.Label101.TabIndex = 0
        Me.Label101.Text = "Item:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(60, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(170, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(236, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Search"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(6, 39)
        Me.Label102.Name = "Label102"
        Me.Label102.TabIndex = 3
        Me.Label102.Text = "Item ID:"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(60, 36)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(170, 20)
        Me.TextBox2.TabIndex = 4
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(6, 62)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Auto search"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(118, 66)
        Me.Label103.Name = "Label103"
        Me.Label103.TabIndex = 6
        Me.Label103.Text = "Rows:"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(160, 62)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(70, 21)
        Me.ComboBox1.TabIndex = 7
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"10", "100", "1000", "All"})
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(6, 88)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox4.TabIndex = 8
        Me.CheckBox4.Text = "Show obsolete"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(120, 88)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(170, 20)
        Me.CheckBox5.TabIndex = 9
        Me.CheckBox5.Text = "Browse by category"
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(6, 114)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(290, 21)
        Me.ComboBox5.TabIndex = 10
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(6, 140)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(290, 21)
        Me.ComboBox6.TabIndex = 11
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ComboBox7
        '
        Me.ComboBox7.Location = New System.Drawing.Point(6, 166)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(290, 21)
        Me.ComboBox7.TabIndex = 12
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(6, 194)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(290, 342)
        Me.ListBox1.TabIndex = 13
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(310, 11)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 14
        Me.Label104.Text = "RID:"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(410, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 20)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "-"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(310, 37)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 16
        Me.Label105.Text = "Item ID:"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(410, 34)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(200, 20)
        Me.TextBox3.TabIndex = 17
        Me.TextBox3.ReadOnly = True
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(310, 63)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 18
        Me.Label106.Text = "Item:"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(410, 60)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(200, 20)
        Me.TextBox4.TabIndex = 19
        Me.TextBox4.ReadOnly = True
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(310, 89)
        Me.Label107.Name = "Label107"
        Me.Label107.TabIndex = 20
        Me.Label107.Text = "Description:"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(410, 86)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(200, 20)
        Me.TextBox5.TabIndex = 21
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(310, 115)
        Me.Label108.Name = "Label108"
        Me.Label108.TabIndex = 22
        Me.Label108.Text = "Barcode:"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(410, 112)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(200, 20)
        Me.TextBox6.TabIndex = 23
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(310, 141)
        Me.Label109.Name = "Label109"
        Me.Label109.TabIndex = 24
        Me.Label109.Text = "UOM:"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(410, 138)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(200, 20)
        Me.TextBox7.TabIndex = 25
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(310, 167)
        Me.Label110.Name = "Label110"
        Me.Label110.TabIndex = 26
        Me.Label110.Text = "Master category:"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(410, 164)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox2.TabIndex = 27
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(310, 193)
        Me.Label111.Name = "Label111"
        Me.Label111.TabIndex = 28
        Me.Label111.Text = "Sub category:"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(410, 190)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox3.TabIndex = 29
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(310, 219)
        Me.Label112.Name = "Label112"
        Me.Label112.TabIndex = 30
        Me.Label112.Text = "Category:"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(410, 216)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox4.TabIndex = 31
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(310, 245)
        Me.Label113.Name = "Label113"
        Me.Label113.TabIndex = 32
        Me.Label113.Text = "Purchase price:"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(410, 242)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(200, 20)
        Me.TextBox8.TabIndex = 33
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(310, 271)
        Me.Label114.Name = "Label114"
        Me.Label114.TabIndex = 34
        Me.Label114.Text = "Vendor ID:"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(410, 268)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(200, 20)
        Me.TextBox9.TabIndex = 35
        Me.TextBox9.ReadOnly = True
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(310, 297)
        Me.Label115.Name = "Label115"
        Me.Label115.TabIndex = 36
        Me.Label115.Text = "Vendor:"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(410, 294)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(170, 20)
        Me.TextBox10.TabIndex = 37
        Me.TextBox10.ReadOnly = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(584, 293)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(26, 22)
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "..."
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(310, 323)
        Me.Label116.Name = "Label116"
        Me.Label116.TabIndex = 39
        Me.Label116.Text = "Sales price:"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(410, 320)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(200, 20)
        Me.TextBox11.TabIndex = 40
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(310, 349)
        Me.Label117.Name = "Label117"
        Me.Label117.TabIndex = 41
        Me.Label117.Text = "Low level:"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(410, 346)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(200, 20)
        Me.TextBox12.TabIndex = 42
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(410, 372)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(80, 20)
        Me.CheckBox2.TabIndex = 43
        Me.CheckBox2.Text = "Sales"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(500, 372)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox3.TabIndex = 44
        Me.CheckBox3.Text = "Obsolete"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(310, 398)
        Me.Label118.Name = "Label118"
        Me.Label118.TabIndex = 45
        Me.Label118.Text = "Total quantity:"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(410, 398)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(200, 13)
        Me.Label46.TabIndex = 46
        Me.Label46.Text = "-"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(410, 424)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(95, 27)
        Me.Button4.TabIndex = 47
        Me.Button4.Text = "New"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(515, 424)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 27)
        Me.Button3.TabIndex = 48
        Me.Button3.Text = "Save"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(625, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(140, 140)
        Me.PictureBox1.TabIndex = 49
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(625, 152)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(140, 16)
        Me.LinkLabel1.TabIndex = 50
        Me.LinkLabel1.Text = "Load picture"
        '
        'LinkLabel7
        '
        Me.LinkLabel7.Location = New System.Drawing.Point(625, 170)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(140, 16)
        Me.LinkLabel7.TabIndex = 51
        Me.LinkLabel7.Text = "Remove picture"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(625, 198)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(140, 30)
        Me.LinkLabel2.TabIndex = 52
        Me.LinkLabel2.Text = "Browse - Datasheet"
        Me.LinkLabel2.AutoEllipsis = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(625, 230)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(140, 16)
        Me.Label17.TabIndex = 53
        Me.Label17.Text = "Browse datasheet"
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Location = New System.Drawing.Point(625, 256)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(140, 30)
        Me.LinkLabel3.TabIndex = 54
        Me.LinkLabel3.Text = "Browse - General Conformity Certificate"
        Me.LinkLabel3.AutoEllipsis = True
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(625, 288)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(140, 16)
        Me.Label18.TabIndex = 55
        Me.Label18.Text = "Browse GCC"
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'LinkLabel10
        '
        Me.LinkLabel10.Location = New System.Drawing.Point(625, 314)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(140, 16)
        Me.LinkLabel10.TabIndex = 56
        Me.LinkLabel10.Text = "Label"
        '
        'LinkLabel11
        '
        Me.LinkLabel11.Location = New System.Drawing.Point(625, 332)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(140, 16)
        Me.LinkLabel11.TabIndex = 57
        Me.LinkLabel11.Text = "Remove label"
        '
        'Instruction
        '
        Me.Instruction.Location = New System.Drawing.Point(310, 460)
        Me.Instruction.Name = "Instruction"
        Me.Instruction.Size = New System.Drawing.Size(455, 70)
        Me.Instruction.TabIndex = 58
        Me.Instruction.Multiline = True
        Me.Instruction.ReadOnly = True
        '
        'ListBox2
        '
        Me.ListBox2.Location = New System.Drawing.Point(6, 6)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(200, 524)
        Me.ListBox2.TabIndex = 59
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(216, 6)
        Me.Label119.Name = "Label119"
        Me.Label119.TabIndex = 60
        Me.Label119.Text = "Item:"
        '
        'Label33
        '
        Me.Label33.AutoSize = False
        Me.Label33.Location = New System.Drawing.Point(320, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(640, 13)
        Me.Label33.TabIndex = 61
        Me.Label33.Text = "-"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(216, 26)
        Me.Label120.Name = "Label120"
        Me.Label120.TabIndex = 62
        Me.Label120.Text = "Item ID:"
        '
        'Label34
        '
        Me.Label34.AutoSize = False
        Me.Label34.Location = New System.Drawing.Point(320, 26)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(640, 13)
        Me.Label34.TabIndex = 63
        Me.Label34.Text = "-"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(216, 46)
        Me.Label121.Name = "Label121"
        Me.Label121.TabIndex = 64
        Me.Label121.Text = "Description:"
        '
        'Label35
        '
        Me.Label35.AutoSize = False
        Me.Label35.Location = New System.Drawing.Point(320, 46)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(640, 13)
        Me.Label35.TabIndex = 65
        Me.Label35.Text = "-"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(216, 66)
        Me.Label122.Name = "Label122"
        Me.Label122.TabIndex = 66
        Me.Label122.Text = "Category:"
        '
        'Label36
        '
        Me.Label36.AutoSize = False
        Me.Label36.Location = New System.Drawing.Point(320, 66)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(640, 13)
        Me.Label36.TabIndex = 67
        Me.Label36.Text = "-"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(216, 86)
        Me.Label123.Name = "Label123"
        Me.Label123.TabIndex = 68
        Me.Label123.Text = "Purchase price:"
        '
        'Label37
        '
        Me.Label37.AutoSize = False
        Me.Label37.Location = New System.Drawing.Point(320, 86)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(640, 13)
        Me.Label37.TabIndex = 69
        Me.Label37.Text = "-"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(216, 106)
        Me.Label124.Name = "Label124"
        Me.Label124.TabIndex = 70
        Me.Label124.Text = "Total quantity:"
        '
        'Label38
        '
        Me.Label38.AutoSize = False
        Me.Label38.Location = New System.Drawing.Point(320, 106)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(640, 13)
        Me.Label38.TabIndex = 71
        Me.Label38.Text = "-"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(216, 126)
        Me.Label125.Name = "Label125"
        Me.Label125.TabIndex = 72
        Me.Label125.Text = "Vendor:"
        '
        'Label39
        '
        Me.Label39.AutoSize = False
        Me.Label39.Location = New System.Drawing.Point(320, 126)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(640, 13)
        Me.Label39.TabIndex = 73
        Me.Label39.Text = "-"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(216, 146)
        Me.Label126.Name = "Label126"
        Me.Label126.TabIndex = 74
        Me.Label126.Text = "Vendor ID:"
        '
        'Label44
        '
        Me.Label44.AutoSize = False
        Me.Label44.Location = New System.Drawing.Point(320, 146)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(640, 13)
        Me.Label44.TabIndex = 75
        Me.Label44.Text = "-"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(216, 166)
        Me.Label127.Name = "Label127"
        Me.Label127.TabIndex = 76
        Me.Label127.Text = "UOM:"
        '
        'Label40
        '
        Me.Label40.AutoSize = False
        Me.Label40.Location = New System.Drawing.Point(320, 166)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(640, 13)
        Me.Label40.TabIndex = 77
        Me.Label40.Text = "-"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(216, 186)
        Me.Label128.Name = "Label128"
        Me.Label128.TabIndex = 78
        Me.Label128.Text = "Sales price:"
        '
        'Label41
        '
        Me.Label41.AutoSize = False
        Me.Label41.Location = New System.Drawing.Point(320, 186)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(640, 13)
        Me.Label41.TabIndex = 79
        Me.Label41.Text = "-"
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Location = New System.Drawing.Point(216, 214)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(554, 316)
        Me.DataGridView1.TabIndex = 80
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10})
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(8, 14)
        Me.Label129.Name = "Label129"
        Me.Label129.TabIndex = 81
        Me.Label129.Text = "Pictures folder:"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Location = New System.Drawing.Point(130, 14)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(620, 16)
        Me.LinkLabel4.TabIndex = 82
        Me.LinkLabel4.Text = "Select folder"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(8, 40)
        Me.Label130.Name = "Label130"
        Me.Label130.TabIndex = 83
        Me.Label130.Text = "Datasheets folder:"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Location = New System.Drawing.Point(130, 40)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(620, 16)
        Me.LinkLabel5.TabIndex = 84
        Me.LinkLabel5.Text = "Select folder"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(8, 66)
        Me.Label131.Name = "Label131"
        Me.Label131.TabIndex = 85
        Me.Label131.Text = "GCC folder:"
        '
        'LinkLabel6
        '
        Me.LinkLabel6.Location = New System.Drawing.Point(130, 66)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(620, 16)
        Me.LinkLabel6.TabIndex = 86
        Me.LinkLabel6.Text = "Select folder"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.LinkLabel8)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(300, 56)
        Me.GroupBox10.TabIndex = 87
        Me.GroupBox10.Text = "Registration"
        '
        'LinkLabel8
        '
        Me.LinkLabel8.Location = New System.Drawing.Point(10, 24)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(280, 16)
        Me.LinkLabel8.TabIndex = 88
        Me.LinkLabel8.Text = "Register this software"
        '
        'LinkLabel9
        '
        Me.LinkLabel9.Location = New System.Drawing.Point(8, 168)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(200, 16)
        Me.LinkLabel9.TabIndex = 89
        Me.LinkLabel9.Text = "Check for updates"
        '
        'DataGridView2
        '
        Me.DataGridView2.Location = New System.Drawing.Point(8, 8)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(300, 520)
        Me.DataGridView2.TabIndex = 90
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column11, Me.Column12})
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(320, 12)
        Me.Label132.Name = "Label132"
        Me.Label132.TabIndex = 91
        Me.Label132.Text = "New location:"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(320, 30)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(150, 20)
        Me.TextBox14.TabIndex = 92
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(480, 28)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 93
        Me.Button5.Text = "Add"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Business unit"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 70
        '
        'Column2
        '
        Me.Column2.HeaderText = "Location"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 100
        '
        'Column3
        '
        Me.Column3.HeaderText = "Quantity"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 70
        '
        'Column4
        '
        Me.Column4.HeaderText = "Sales price"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.HeaderText = "Vendor"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 140
        '
        'Column6
        '
        Me.Column6.HeaderText = "Purchase price"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 80
        '
        'Column7
        '
        Me.Column7.HeaderText = "Low level"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 60
        '
        'Column8
        '
        Me.Column8.HeaderText = "Vendor ID"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 60
        '
        'Column9
        '
        Me.Column9.HeaderText = "Update"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 60
        Me.Column9.Text = "Update"
        Me.Column9.UseColumnTextForButtonValue = True
        '
        'Column10
        '
        Me.Column10.HeaderText = "Delete"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 60
        Me.Column10.Text = "Delete"
        Me.Column10.UseColumnTextForButtonValue = True
        '
        'Column11
        '
        Me.Column11.HeaderText = "RID"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 60
        '
        'Column12
        '
        Me.Column12.HeaderText = "Location"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 200
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.Filter = "Label files (*.psl)|*.psl"
        '
        'versionCheckTimer
        '
        Me.versionCheckTimer.Interval = 2000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 572)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmMain"
        Me.Text = "Inventory 2017"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn

    'The install key, trial and licence state and the search mode.
    Public frmLoaded As Boolean
    Public cID As String = CpuId()
    Public License As String
    Public kpljn_ As Boolean
    Public NumberOfLicenses As Integer
    Public Mode_ As String
End Class
