<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form識別名
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form識別名))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ButtonEND = New System.Windows.Forms.Button()
        Me.TextBoxFL = New System.Windows.Forms.TextBox()
        Me.Button1FL = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxSKBT = New System.Windows.Forms.TextBox()
        Me.ComboBoxSKBT = New System.Windows.Forms.ComboBox()
        Me.ComboBoxMOTO = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxKAKUSHI = New System.Windows.Forms.CheckBox()
        Me.LabelWILD0 = New System.Windows.Forms.Label()
        Me.CheckBoxSUBDR = New System.Windows.Forms.CheckBox()
        Me.Button2FL = New System.Windows.Forms.Button()
        Me.ShapeContainer5 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape52 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape22 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.メニューMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.識別名の追加TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.識別名の修正SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.識別名の削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.戻るToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.検索SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelMOTO = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape12 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(81, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 12)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "管理名 （この識別名に関連付ける管理名）"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 644)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(946, 22)
        Me.StatusStrip1.TabIndex = 68
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(175, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(106, 618)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 23)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "キャンセル (&C)"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New System.Drawing.Point(12, 618)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 23)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "登録 (&R)"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ButtonEND
        '
        Me.ButtonEND.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEND.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonEND.Location = New System.Drawing.Point(846, 618)
        Me.ButtonEND.Name = "ButtonEND"
        Me.ButtonEND.Size = New System.Drawing.Size(88, 23)
        Me.ButtonEND.TabIndex = 23
        Me.ButtonEND.Text = "戻る (&E)"
        Me.ButtonEND.UseVisualStyleBackColor = True
        '
        'TextBoxFL
        '
        Me.TextBoxFL.AcceptsReturn = True
        Me.TextBoxFL.AllowDrop = True
        Me.TextBoxFL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxFL.Location = New System.Drawing.Point(6, 18)
        Me.TextBoxFL.Multiline = True
        Me.TextBoxFL.Name = "TextBoxFL"
        Me.TextBoxFL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxFL.Size = New System.Drawing.Size(910, 78)
        Me.TextBoxFL.TabIndex = 11
        Me.TextBoxFL.WordWrap = False
        '
        'Button1FL
        '
        Me.Button1FL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1FL.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1FL.Location = New System.Drawing.Point(726, 102)
        Me.Button1FL.Name = "Button1FL"
        Me.Button1FL.Size = New System.Drawing.Size(62, 22)
        Me.Button1FL.TabIndex = 14
        Me.Button1FL.Text = "参照(&B)"
        Me.Button1FL.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 12)
        Me.Label5.TabIndex = 93
        Me.Label5.Text = "コード"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "表示順"
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(487, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 15)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "識別名"
        '
        'TextBoxSKBT
        '
        Me.TextBoxSKBT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSKBT.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxSKBT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxSKBT.Location = New System.Drawing.Point(490, 25)
        Me.TextBoxSKBT.Name = "TextBoxSKBT"
        Me.TextBoxSKBT.Size = New System.Drawing.Size(406, 19)
        Me.TextBoxSKBT.TabIndex = 9
        '
        'ComboBoxSKBT
        '
        Me.ComboBoxSKBT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxSKBT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxSKBT.FormattingEnabled = True
        Me.ComboBoxSKBT.Location = New System.Drawing.Point(6, 25)
        Me.ComboBoxSKBT.MaxDropDownItems = 12
        Me.ComboBoxSKBT.Name = "ComboBoxSKBT"
        Me.ComboBoxSKBT.Size = New System.Drawing.Size(909, 20)
        Me.ComboBoxSKBT.TabIndex = 12
        '
        'ComboBoxMOTO
        '
        Me.ComboBoxMOTO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxMOTO.FormattingEnabled = True
        Me.ComboBoxMOTO.Location = New System.Drawing.Point(83, 25)
        Me.ComboBoxMOTO.MaxDropDownItems = 12
        Me.ComboBoxMOTO.Name = "ComboBoxMOTO"
        Me.ComboBoxMOTO.Size = New System.Drawing.Size(406, 20)
        Me.ComboBoxMOTO.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GroupBox1.Controls.Add(Me.CheckBoxKAKUSHI)
        Me.GroupBox1.Controls.Add(Me.LabelWILD0)
        Me.GroupBox1.Controls.Add(Me.CheckBoxSUBDR)
        Me.GroupBox1.Controls.Add(Me.Button2FL)
        Me.GroupBox1.Controls.Add(Me.Button1FL)
        Me.GroupBox1.Controls.Add(Me.TextBoxFL)
        Me.GroupBox1.Controls.Add(Me.ShapeContainer5)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(922, 127)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "フォルダ指定"
        '
        'CheckBoxKAKUSHI
        '
        Me.CheckBoxKAKUSHI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxKAKUSHI.AutoSize = True
        Me.CheckBoxKAKUSHI.Location = New System.Drawing.Point(246, 106)
        Me.CheckBoxKAKUSHI.Name = "CheckBoxKAKUSHI"
        Me.CheckBoxKAKUSHI.Size = New System.Drawing.Size(236, 16)
        Me.CheckBoxKAKUSHI.TabIndex = 13
        Me.CheckBoxKAKUSHI.Text = "隠しフォルダ内のファイル名も抽出に含める(&K)"
        Me.CheckBoxKAKUSHI.UseVisualStyleBackColor = True
        '
        'LabelWILD0
        '
        Me.LabelWILD0.AutoSize = True
        Me.LabelWILD0.BackColor = System.Drawing.Color.Transparent
        Me.LabelWILD0.Location = New System.Drawing.Point(72, 0)
        Me.LabelWILD0.Name = "LabelWILD0"
        Me.LabelWILD0.Size = New System.Drawing.Size(299, 12)
        Me.LabelWILD0.TabIndex = 38
        Me.LabelWILD0.Text = "　管理対象のファイルを格納しているフォルダを指定して下さい。"
        '
        'CheckBoxSUBDR
        '
        Me.CheckBoxSUBDR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxSUBDR.AutoSize = True
        Me.CheckBoxSUBDR.Checked = True
        Me.CheckBoxSUBDR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSUBDR.Location = New System.Drawing.Point(6, 106)
        Me.CheckBoxSUBDR.Name = "CheckBoxSUBDR"
        Me.CheckBoxSUBDR.Size = New System.Drawing.Size(234, 16)
        Me.CheckBoxSUBDR.TabIndex = 12
        Me.CheckBoxSUBDR.Text = "サブフォルダ内のファイル名も抽出に含める(&S)"
        Me.CheckBoxSUBDR.UseVisualStyleBackColor = True
        '
        'Button2FL
        '
        Me.Button2FL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2FL.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button2FL.Location = New System.Drawing.Point(794, 102)
        Me.Button2FL.Name = "Button2FL"
        Me.Button2FL.Size = New System.Drawing.Size(121, 22)
        Me.Button2FL.TabIndex = 15
        Me.Button2FL.Text = "抽出ファイル確認(&Y)"
        Me.Button2FL.UseVisualStyleBackColor = False
        '
        'ShapeContainer5
        '
        Me.ShapeContainer5.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer5.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer5.Name = "ShapeContainer5"
        Me.ShapeContainer5.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape52, Me.LineShape5})
        Me.ShapeContainer5.Size = New System.Drawing.Size(916, 109)
        Me.ShapeContainer5.TabIndex = 39
        Me.ShapeContainer5.TabStop = False
        '
        'LineShape52
        '
        Me.LineShape52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape52.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape52.BorderWidth = 2
        Me.LineShape52.Name = "LineShape52"
        Me.LineShape52.X1 = 914
        Me.LineShape52.X2 = 914
        Me.LineShape52.Y1 = 5
        Me.LineShape52.Y2 = 83
        '
        'LineShape5
        '
        Me.LineShape5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape5.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape5.BorderWidth = 2
        Me.LineShape5.Name = "LineShape4"
        Me.LineShape5.X1 = 6
        Me.LineShape5.X2 = 913
        Me.LineShape5.Y1 = 82
        Me.LineShape5.Y2 = 82
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Controls.Add(Me.ShapeContainer2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 218)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(922, 394)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(703, 379)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(213, 12)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "（ダブルクリックするとそのフォルダを開きます。）"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 379)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "＿"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(6, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(910, 364)
        Me.DataGridView1.StandardTab = True
        Me.DataGridView1.TabIndex = 18
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape2, Me.LineShape22})
        Me.ShapeContainer2.Size = New System.Drawing.Size(916, 376)
        Me.ShapeContainer2.TabIndex = 60
        Me.ShapeContainer2.TabStop = False
        '
        'LineShape2
        '
        Me.LineShape2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape2.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape2.BorderWidth = 2
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 5
        Me.LineShape2.X2 = 914
        Me.LineShape2.Y1 = 362
        Me.LineShape2.Y2 = 362
        '
        'LineShape22
        '
        Me.LineShape22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape22.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape22.BorderWidth = 2
        Me.LineShape22.Name = "LineShape22"
        Me.LineShape22.X1 = 914
        Me.LineShape22.X2 = 914
        Me.LineShape22.Y1 = -6
        Me.LineShape22.Y2 = 363
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メニューMToolStripMenuItem, Me.検索SToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(946, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'メニューMToolStripMenuItem
        '
        Me.メニューMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.識別名の追加TToolStripMenuItem, Me.識別名の修正SToolStripMenuItem, Me.識別名の削除ToolStripMenuItem, Me.戻るToolStripMenuItem})
        Me.メニューMToolStripMenuItem.Name = "メニューMToolStripMenuItem"
        Me.メニューMToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.メニューMToolStripMenuItem.Text = "メニュー(&M)"
        '
        '識別名の追加TToolStripMenuItem
        '
        Me.識別名の追加TToolStripMenuItem.Name = "識別名の追加TToolStripMenuItem"
        Me.識別名の追加TToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.識別名の追加TToolStripMenuItem.Text = "識別名の 追加(&A)"
        '
        '識別名の修正SToolStripMenuItem
        '
        Me.識別名の修正SToolStripMenuItem.Name = "識別名の修正SToolStripMenuItem"
        Me.識別名の修正SToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.識別名の修正SToolStripMenuItem.Text = "識別名の 修正(&P)"
        '
        '識別名の削除ToolStripMenuItem
        '
        Me.識別名の削除ToolStripMenuItem.Name = "識別名の削除ToolStripMenuItem"
        Me.識別名の削除ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.識別名の削除ToolStripMenuItem.Text = "識別名の 削除(&D)"
        '
        '戻るToolStripMenuItem
        '
        Me.戻るToolStripMenuItem.Name = "戻るToolStripMenuItem"
        Me.戻るToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.戻るToolStripMenuItem.Text = "戻る(&E)"
        '
        '検索SToolStripMenuItem
        '
        Me.検索SToolStripMenuItem.Name = "検索SToolStripMenuItem"
        Me.検索SToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.検索SToolStripMenuItem.Text = "検索(&S)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.LabelMOTO)
        Me.GroupBox3.Controls.Add(Me.TextBoxSKBT)
        Me.GroupBox3.Controls.Add(Me.ComboBoxMOTO)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.ComboBoxSKBT)
        Me.GroupBox3.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox3.Controls.Add(Me.ShapeContainer3)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(921, 53)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(548, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(217, 12)
        Me.Label9.TabIndex = 98
        Me.Label9.Text = "（各リムーバブルメディアを識別する為の名称）"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.LemonChiffon
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 20)
        Me.Label7.TabIndex = 97
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LemonChiffon
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(41, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 20)
        Me.Label3.TabIndex = 96
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelMOTO
        '
        Me.LabelMOTO.BackColor = System.Drawing.Color.LemonChiffon
        Me.LabelMOTO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelMOTO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMOTO.Location = New System.Drawing.Point(83, 25)
        Me.LabelMOTO.Name = "LabelMOTO"
        Me.LabelMOTO.Size = New System.Drawing.Size(387, 20)
        Me.LabelMOTO.TabIndex = 7
        Me.LabelMOTO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1, Me.LineShape12})
        Me.ShapeContainer1.Size = New System.Drawing.Size(915, 35)
        Me.ShapeContainer1.TabIndex = 94
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape1.BorderWidth = 2
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 894
        Me.LineShape1.X2 = 913
        Me.LineShape1.Y1 = 30
        Me.LineShape1.Y2 = 30
        '
        'LineShape12
        '
        Me.LineShape12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape12.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape12.BorderWidth = 2
        Me.LineShape12.Name = "LineShape12"
        Me.LineShape12.X1 = 914
        Me.LineShape12.X2 = 914
        Me.LineShape12.Y1 = 12
        Me.LineShape12.Y2 = 31
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape3})
        Me.ShapeContainer3.Size = New System.Drawing.Size(915, 35)
        Me.ShapeContainer3.TabIndex = 95
        Me.ShapeContainer3.TabStop = False
        '
        'LineShape3
        '
        Me.LineShape3.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape3.BorderWidth = 2
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 468
        Me.LineShape3.X2 = 486
        Me.LineShape3.Y1 = 30
        Me.LineShape3.Y2 = 30
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(187, 76)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(183, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem1.Text = "クリップボードに コピー(&C)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem3.Text = " "
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem2.Text = "フォルダを開く(&O)"
        '
        'Form識別名
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(946, 666)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ButtonEND)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form識別名"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "識別名"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ButtonEND As System.Windows.Forms.Button
    Friend WithEvents TextBoxFL As System.Windows.Forms.TextBox
    Friend WithEvents Button1FL As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSKBT As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxSKBT As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxMOTO As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2FL As System.Windows.Forms.Button
    Friend WithEvents CheckBoxSUBDR As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelWILD0 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents メニューMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 識別名の削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 識別名の修正SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 識別名の追加TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBoxKAKUSHI As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelMOTO As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents 戻るToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents ShapeContainer5 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape12 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape22 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape52 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
