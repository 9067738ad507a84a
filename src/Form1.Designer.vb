Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ButtonEND = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LabelMOTO = New System.Windows.Forms.Label
        Me.ComboBoxMOTO = New System.Windows.Forms.ComboBox
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape32 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape6 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape62 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape52 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape22 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.新規ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.追加登録XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.再登録YToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メニューMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.管理名の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.修正ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.表示順の変更JToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.デバイス名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.デバイス名の追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.デバイス名のToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.デバイス名の削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.表示順の変更JToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ファイルの出力先コンボボックスリスト修正BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.一覧表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExcelToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.XMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CSVToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TAB区切りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.データベースのバックアップToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バックアップToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.復元FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.フォームのサイズを元に戻すCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.一覧表HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HTMLファイル出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EXCELToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.XMLファイル出力XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TAB区切りテキストファイル出力TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.重複チェックCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ファイル名が同じ物ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.内容が同じ物ZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.重複チェック準備1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.重複チェック結果ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.検索SToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ファイル名の検索XToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.別名の検索YToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.このソフトの説明ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.登録の説明UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.一覧表の説明IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.重複チェックFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.検索の説明ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.その他BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョン情報VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ライセンスキー登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox4.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(444, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(491, 44)
        Me.GroupBox4.TabIndex = 67
        Me.GroupBox4.TabStop = False
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(466, 12)
        Me.Label10.TabIndex = 59
        Me.Label10.Text = "本体内蔵HDDと共に 個々のリムーバブルメディアに対し識別名を付け、ファイルを一元管理します。"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(9, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(462, 12)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "リムーバブルメディア とは、外付けや交換式のHDD 又は DVD-R などの外部記憶装置の事です。"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 647)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(947, 22)
        Me.StatusStrip1.TabIndex = 66
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(117, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ButtonEND
        '
        Me.ButtonEND.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEND.Location = New System.Drawing.Point(841, 619)
        Me.ButtonEND.Name = "ButtonEND"
        Me.ButtonEND.Size = New System.Drawing.Size(91, 22)
        Me.ButtonEND.TabIndex = 66
        Me.ButtonEND.Text = "終了(&E)"
        Me.ButtonEND.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label2.Location = New System.Drawing.Point(573, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(374, 24)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "＿"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelMOTO)
        Me.GroupBox1.Controls.Add(Me.ComboBoxMOTO)
        Me.GroupBox1.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(421, 44)
        Me.GroupBox1.TabIndex = 60
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "管理名"
        '
        'LabelMOTO
        '
        Me.LabelMOTO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMOTO.BackColor = System.Drawing.Color.LemonChiffon
        Me.LabelMOTO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelMOTO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMOTO.Location = New System.Drawing.Point(6, 16)
        Me.LabelMOTO.Name = "LabelMOTO"
        Me.LabelMOTO.Size = New System.Drawing.Size(389, 20)
        Me.LabelMOTO.TabIndex = 2
        Me.LabelMOTO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxMOTO
        '
        Me.ComboBoxMOTO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxMOTO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxMOTO.FormattingEnabled = True
        Me.ComboBoxMOTO.Location = New System.Drawing.Point(6, 16)
        Me.ComboBoxMOTO.MaxDropDownItems = 12
        Me.ComboBoxMOTO.Name = "ComboBoxMOTO"
        Me.ComboBoxMOTO.Size = New System.Drawing.Size(408, 20)
        Me.ComboBoxMOTO.TabIndex = 3
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape3, Me.LineShape32})
        Me.ShapeContainer1.Size = New System.Drawing.Size(415, 26)
        Me.ShapeContainer1.TabIndex = 96
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape3
        '
        Me.LineShape3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape3.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape3.BorderWidth = 2
        Me.LineShape3.Name = "LineShape1"
        Me.LineShape3.X1 = 394
        Me.LineShape3.X2 = 412
        Me.LineShape3.Y1 = 22
        Me.LineShape3.Y2 = 22
        '
        'LineShape32
        '
        Me.LineShape32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape32.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape32.BorderWidth = 2
        Me.LineShape32.Name = "LineShape32"
        Me.LineShape32.X1 = 413
        Me.LineShape32.X2 = 413
        Me.LineShape32.Y1 = 3
        Me.LineShape32.Y2 = 23
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GroupBox2.Controls.Add(Me.DataGridView2)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ListBox2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ShapeContainer3)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(923, 140)
        Me.GroupBox2.TabIndex = 61
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "識別名"
        '
        'DataGridView2
        '
        Me.DataGridView2.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView2.Location = New System.Drawing.Point(8, 18)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowTemplate.Height = 21
        Me.DataGridView2.Size = New System.Drawing.Size(405, 99)
        Me.DataGridView2.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(71, 121)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(345, 12)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "(ダブルクリックすると「識別名の修正」を呼び出し再登録などができます。）"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(704, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(213, 12)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "（ダブルクリックするとそのフォルダを開きます。）"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(430, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 12)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "ボリュームシリアル番号 と フォルダ　"
        '
        'ListBox2
        '
        Me.ListBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(430, 18)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(487, 100)
        Me.ListBox2.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(47, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(254, 12)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "上記の 管理名に関連付けされた 識別名の グループ"
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape6, Me.LineShape62, Me.LineShape5, Me.LineShape52})
        Me.ShapeContainer3.Size = New System.Drawing.Size(917, 122)
        Me.ShapeContainer3.TabIndex = 58
        Me.ShapeContainer3.TabStop = False
        '
        'LineShape6
        '
        Me.LineShape6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape6.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape6.BorderWidth = 2
        Me.LineShape6.Name = "LineShape6"
        Me.LineShape6.X1 = 430
        Me.LineShape6.X2 = 915
        Me.LineShape6.Y1 = 103
        Me.LineShape6.Y2 = 103
        '
        'LineShape62
        '
        Me.LineShape62.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape62.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape62.BorderWidth = 2
        Me.LineShape62.Name = "LineShape1"
        Me.LineShape62.X1 = 915
        Me.LineShape62.X2 = 915
        Me.LineShape62.Y1 = 6
        Me.LineShape62.Y2 = 104
        '
        'LineShape5
        '
        Me.LineShape5.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape5.BorderWidth = 2
        Me.LineShape5.Name = "LineShape5"
        Me.LineShape5.X1 = 7
        Me.LineShape5.X2 = 410
        Me.LineShape5.Y1 = 103
        Me.LineShape5.Y2 = 103
        '
        'LineShape52
        '
        Me.LineShape52.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape52.BorderWidth = 2
        Me.LineShape52.Name = "LineShape4"
        Me.LineShape52.X1 = 411
        Me.LineShape52.X2 = 411
        Me.LineShape52.Y1 = 6
        Me.LineShape52.Y2 = 104
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.ShapeContainer2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 223)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(923, 390)
        Me.GroupBox3.TabIndex = 62
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ファイル名"
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(8, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(909, 354)
        Me.DataGridView1.TabIndex = 60
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(678, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(239, 12)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "（ヘッダー項目をクリックすると並び替えが出来ます）"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 375)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "＿"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(291, 375)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(626, 12)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "（別名を入力するとそれで並び替える事が出来ます。 ファイル名をダブルクリックするとそのフォルダを開きます。 右クリックでメニュー表示）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(356, 12)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "（上記の 管理名に関連付けられた 識別名の グループに属する 全ファイル）"
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape2, Me.LineShape22})
        Me.ShapeContainer2.Size = New System.Drawing.Size(917, 372)
        Me.ShapeContainer2.TabIndex = 58
        Me.ShapeContainer2.TabStop = False
        '
        'LineShape2
        '
        Me.LineShape2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape2.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape2.BorderWidth = 2
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 8
        Me.LineShape2.X2 = 915
        Me.LineShape2.Y1 = 357
        Me.LineShape2.Y2 = 357
        '
        'LineShape22
        '
        Me.LineShape22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape22.BorderColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.LineShape22.BorderWidth = 2
        Me.LineShape22.Name = "LineShape22"
        Me.LineShape22.X1 = 915
        Me.LineShape22.X2 = 915
        Me.LineShape22.Y1 = 5
        Me.LineShape22.Y2 = 358
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規ToolStripMenuItem, Me.メニューMToolStripMenuItem, Me.一覧表HToolStripMenuItem, Me.重複チェックCToolStripMenuItem, Me.検索SToolStripMenuItem1, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(947, 24)
        Me.MenuStrip1.TabIndex = 59
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '新規ToolStripMenuItem
        '
        Me.新規ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.追加登録XToolStripMenuItem, Me.再登録YToolStripMenuItem, Me.終了CToolStripMenuItem})
        Me.新規ToolStripMenuItem.Name = "新規ToolStripMenuItem"
        Me.新規ToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.新規ToolStripMenuItem.Text = "登録(&T)"
        '
        '追加登録XToolStripMenuItem
        '
        Me.追加登録XToolStripMenuItem.Name = "追加登録XToolStripMenuItem"
        Me.追加登録XToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.追加登録XToolStripMenuItem.Text = "追加登録(&X)"
        '
        '再登録YToolStripMenuItem
        '
        Me.再登録YToolStripMenuItem.Name = "再登録YToolStripMenuItem"
        Me.再登録YToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.再登録YToolStripMenuItem.Text = "再登録(&Y)"
        '
        '終了CToolStripMenuItem
        '
        Me.終了CToolStripMenuItem.Name = "終了CToolStripMenuItem"
        Me.終了CToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.終了CToolStripMenuItem.Text = "終了(&C)"
        '
        'メニューMToolStripMenuItem
        '
        Me.メニューMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.管理名の変更ToolStripMenuItem, Me.デバイス名ToolStripMenuItem, Me.ファイルの出力先コンボボックスリスト修正BToolStripMenuItem, Me.データベースのバックアップToolStripMenuItem, Me.フォームのサイズを元に戻すCToolStripMenuItem})
        Me.メニューMToolStripMenuItem.Name = "メニューMToolStripMenuItem"
        Me.メニューMToolStripMenuItem.Size = New System.Drawing.Size(123, 20)
        Me.メニューMToolStripMenuItem.Text = "メンテナンスメニュー(&M)"
        '
        '管理名の変更ToolStripMenuItem
        '
        Me.管理名の変更ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.追加ToolStripMenuItem, Me.修正ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.表示順の変更JToolStripMenuItem})
        Me.管理名の変更ToolStripMenuItem.Name = "管理名の変更ToolStripMenuItem"
        Me.管理名の変更ToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.管理名の変更ToolStripMenuItem.Text = "管理名データのメンテナンス(&K)"
        '
        '追加ToolStripMenuItem
        '
        Me.追加ToolStripMenuItem.Name = "追加ToolStripMenuItem"
        Me.追加ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.追加ToolStripMenuItem.Text = "管理名の 追加(&A)"
        '
        '修正ToolStripMenuItem
        '
        Me.修正ToolStripMenuItem.Name = "修正ToolStripMenuItem"
        Me.修正ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.修正ToolStripMenuItem.Text = "管理名の 修正(&P)"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.削除ToolStripMenuItem.Text = "管理名の 削除(&D)"
        '
        '表示順の変更JToolStripMenuItem
        '
        Me.表示順の変更JToolStripMenuItem.Name = "表示順の変更JToolStripMenuItem"
        Me.表示順の変更JToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.表示順の変更JToolStripMenuItem.Text = "表示順の 変更(&J)"
        '
        'デバイス名ToolStripMenuItem
        '
        Me.デバイス名ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.デバイス名の追加ToolStripMenuItem, Me.デバイス名のToolStripMenuItem, Me.デバイス名の削除ToolStripMenuItem, Me.表示順の変更JToolStripMenuItem1})
        Me.デバイス名ToolStripMenuItem.Name = "デバイス名ToolStripMenuItem"
        Me.デバイス名ToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.デバイス名ToolStripMenuItem.Text = "識別名データのメンテナンス(&S)"
        '
        'デバイス名の追加ToolStripMenuItem
        '
        Me.デバイス名の追加ToolStripMenuItem.Name = "デバイス名の追加ToolStripMenuItem"
        Me.デバイス名の追加ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.デバイス名の追加ToolStripMenuItem.Text = "識別名の 追加(&A)"
        '
        'デバイス名のToolStripMenuItem
        '
        Me.デバイス名のToolStripMenuItem.Name = "デバイス名のToolStripMenuItem"
        Me.デバイス名のToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.デバイス名のToolStripMenuItem.Text = "識別名の 修正(&P)"
        '
        'デバイス名の削除ToolStripMenuItem
        '
        Me.デバイス名の削除ToolStripMenuItem.Name = "デバイス名の削除ToolStripMenuItem"
        Me.デバイス名の削除ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.デバイス名の削除ToolStripMenuItem.Text = "識別名の 削除(&D)"
        '
        '表示順の変更JToolStripMenuItem1
        '
        Me.表示順の変更JToolStripMenuItem1.Name = "表示順の変更JToolStripMenuItem1"
        Me.表示順の変更JToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.表示順の変更JToolStripMenuItem1.Text = "表示順の 変更(&J)"
        '
        'ファイルの出力先コンボボックスリスト修正BToolStripMenuItem
        '
        Me.ファイルの出力先コンボボックスリスト修正BToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.一覧表ToolStripMenuItem, Me.検索ToolStripMenuItem})
        Me.ファイルの出力先コンボボックスリスト修正BToolStripMenuItem.Name = "ファイルの出力先コンボボックスリスト修正BToolStripMenuItem"
        Me.ファイルの出力先コンボボックスリスト修正BToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ファイルの出力先コンボボックスリスト修正BToolStripMenuItem.Text = "各コンボボックスリストの修正(&R)"
        '
        '一覧表ToolStripMenuItem
        '
        Me.一覧表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HTMLToolStripMenuItem, Me.ExcelToolStripMenuItem1, Me.XMLToolStripMenuItem, Me.CSVToolStripMenuItem1, Me.TAB区切りToolStripMenuItem})
        Me.一覧表ToolStripMenuItem.Name = "一覧表ToolStripMenuItem"
        Me.一覧表ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.一覧表ToolStripMenuItem.Text = "一覧表 出力先(&A)"
        '
        'HTMLToolStripMenuItem
        '
        Me.HTMLToolStripMenuItem.Name = "HTMLToolStripMenuItem"
        Me.HTMLToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.HTMLToolStripMenuItem.Text = "HTML"
        '
        'ExcelToolStripMenuItem1
        '
        Me.ExcelToolStripMenuItem1.Name = "ExcelToolStripMenuItem1"
        Me.ExcelToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.ExcelToolStripMenuItem1.Text = "Excel"
        '
        'XMLToolStripMenuItem
        '
        Me.XMLToolStripMenuItem.Name = "XMLToolStripMenuItem"
        Me.XMLToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.XMLToolStripMenuItem.Text = "XML"
        '
        'CSVToolStripMenuItem1
        '
        Me.CSVToolStripMenuItem1.Name = "CSVToolStripMenuItem1"
        Me.CSVToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.CSVToolStripMenuItem1.Text = "CSV"
        '
        'TAB区切りToolStripMenuItem
        '
        Me.TAB区切りToolStripMenuItem.Name = "TAB区切りToolStripMenuItem"
        Me.TAB区切りToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.TAB区切りToolStripMenuItem.Text = "TAB区切り"
        '
        '検索ToolStripMenuItem
        '
        Me.検索ToolStripMenuItem.Name = "検索ToolStripMenuItem"
        Me.検索ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.検索ToolStripMenuItem.Text = "ファイル名 検索(&P)"
        '
        'データベースのバックアップToolStripMenuItem
        '
        Me.データベースのバックアップToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バックアップToolStripMenuItem, Me.復元FToolStripMenuItem})
        Me.データベースのバックアップToolStripMenuItem.Name = "データベースのバックアップToolStripMenuItem"
        Me.データベースのバックアップToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.データベースのバックアップToolStripMenuItem.Text = "データベースのバックアップ(&U)"
        '
        'バックアップToolStripMenuItem
        '
        Me.バックアップToolStripMenuItem.Name = "バックアップToolStripMenuItem"
        Me.バックアップToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.バックアップToolStripMenuItem.Text = "バックアップ(&B)"
        '
        '復元FToolStripMenuItem
        '
        Me.復元FToolStripMenuItem.Name = "復元FToolStripMenuItem"
        Me.復元FToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.復元FToolStripMenuItem.Text = "復元(&F)"
        '
        'フォームのサイズを元に戻すCToolStripMenuItem
        '
        Me.フォームのサイズを元に戻すCToolStripMenuItem.Name = "フォームのサイズを元に戻すCToolStripMenuItem"
        Me.フォームのサイズを元に戻すCToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.フォームのサイズを元に戻すCToolStripMenuItem.Text = "フォームのサイズを元に戻す(&C)"
        '
        '一覧表HToolStripMenuItem
        '
        Me.一覧表HToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HTMLファイル出力ToolStripMenuItem, Me.EXCELToolStripMenuItem, Me.XMLファイル出力XToolStripMenuItem, Me.CSVToolStripMenuItem, Me.TAB区切りテキストファイル出力TToolStripMenuItem})
        Me.一覧表HToolStripMenuItem.Name = "一覧表HToolStripMenuItem"
        Me.一覧表HToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.一覧表HToolStripMenuItem.Text = "一覧表(&H)"
        '
        'HTMLファイル出力ToolStripMenuItem
        '
        Me.HTMLファイル出力ToolStripMenuItem.Name = "HTMLファイル出力ToolStripMenuItem"
        Me.HTMLファイル出力ToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.HTMLファイル出力ToolStripMenuItem.Text = "HTML　ファイル出力(&H)"
        '
        'EXCELToolStripMenuItem
        '
        Me.EXCELToolStripMenuItem.Name = "EXCELToolStripMenuItem"
        Me.EXCELToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.EXCELToolStripMenuItem.Text = "Excel　ファイル出力(&C)"
        '
        'XMLファイル出力XToolStripMenuItem
        '
        Me.XMLファイル出力XToolStripMenuItem.Name = "XMLファイル出力XToolStripMenuItem"
        Me.XMLファイル出力XToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.XMLファイル出力XToolStripMenuItem.Text = "XML ファイル出力(&X)"
        '
        'CSVToolStripMenuItem
        '
        Me.CSVToolStripMenuItem.Name = "CSVToolStripMenuItem"
        Me.CSVToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CSVToolStripMenuItem.Text = "CSV　ファイル出力(&V)"
        '
        'TAB区切りテキストファイル出力TToolStripMenuItem
        '
        Me.TAB区切りテキストファイル出力TToolStripMenuItem.Name = "TAB区切りテキストファイル出力TToolStripMenuItem"
        Me.TAB区切りテキストファイル出力TToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.TAB区切りテキストファイル出力TToolStripMenuItem.Text = "TAB区切りテキストファイル出力(&T)"
        '
        '重複チェックCToolStripMenuItem
        '
        Me.重複チェックCToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル名が同じ物ToolStripMenuItem, Me.内容が同じ物ZToolStripMenuItem})
        Me.重複チェックCToolStripMenuItem.Name = "重複チェックCToolStripMenuItem"
        Me.重複チェックCToolStripMenuItem.Size = New System.Drawing.Size(88, 20)
        Me.重複チェックCToolStripMenuItem.Text = "重複チェック(&C)"
        '
        'ファイル名が同じ物ToolStripMenuItem
        '
        Me.ファイル名が同じ物ToolStripMenuItem.Name = "ファイル名が同じ物ToolStripMenuItem"
        Me.ファイル名が同じ物ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ファイル名が同じ物ToolStripMenuItem.Text = "ファイル名が同じ物(&X)"
        '
        '内容が同じ物ZToolStripMenuItem
        '
        Me.内容が同じ物ZToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.重複チェック準備1ToolStripMenuItem, Me.重複チェック結果ToolStripMenuItem})
        Me.内容が同じ物ZToolStripMenuItem.Name = "内容が同じ物ZToolStripMenuItem"
        Me.内容が同じ物ZToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.内容が同じ物ZToolStripMenuItem.Text = "内容が同じ物(&Z)"
        '
        '重複チェック準備1ToolStripMenuItem
        '
        Me.重複チェック準備1ToolStripMenuItem.Name = "重複チェック準備1ToolStripMenuItem"
        Me.重複チェック準備1ToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.重複チェック準備1ToolStripMenuItem.Text = "重複チェック準備(&A)"
        '
        '重複チェック結果ToolStripMenuItem
        '
        Me.重複チェック結果ToolStripMenuItem.Name = "重複チェック結果ToolStripMenuItem"
        Me.重複チェック結果ToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.重複チェック結果ToolStripMenuItem.Text = "重複チェック結果(&B)"
        '
        '検索SToolStripMenuItem1
        '
        Me.検索SToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイル名の検索XToolStripMenuItem1, Me.別名の検索YToolStripMenuItem1})
        Me.検索SToolStripMenuItem1.Name = "検索SToolStripMenuItem1"
        Me.検索SToolStripMenuItem1.Size = New System.Drawing.Size(56, 20)
        Me.検索SToolStripMenuItem1.Text = "検索(&S)"
        '
        'ファイル名の検索XToolStripMenuItem1
        '
        Me.ファイル名の検索XToolStripMenuItem1.Name = "ファイル名の検索XToolStripMenuItem1"
        Me.ファイル名の検索XToolStripMenuItem1.Size = New System.Drawing.Size(165, 22)
        Me.ファイル名の検索XToolStripMenuItem1.Text = "ファイル名の検索(&X)"
        '
        '別名の検索YToolStripMenuItem1
        '
        Me.別名の検索YToolStripMenuItem1.Name = "別名の検索YToolStripMenuItem1"
        Me.別名の検索YToolStripMenuItem1.Size = New System.Drawing.Size(165, 22)
        Me.別名の検索YToolStripMenuItem1.Text = "別名の検索(&Y)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.このソフトの説明ToolStripMenuItem, Me.登録の説明UToolStripMenuItem, Me.一覧表の説明IToolStripMenuItem, Me.重複チェックFToolStripMenuItem, Me.検索の説明ToolStripMenuItem, Me.その他BToolStripMenuItem, Me.バージョン情報VToolStripMenuItem, Me.ライセンスキー登録ToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'このソフトの説明ToolStripMenuItem
        '
        Me.このソフトの説明ToolStripMenuItem.Name = "このソフトの説明ToolStripMenuItem"
        Me.このソフトの説明ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.このソフトの説明ToolStripMenuItem.Text = "このソフトの説明(&P)"
        '
        '登録の説明UToolStripMenuItem
        '
        Me.登録の説明UToolStripMenuItem.Name = "登録の説明UToolStripMenuItem"
        Me.登録の説明UToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.登録の説明UToolStripMenuItem.Text = "登録の方法(&U)"
        '
        '一覧表の説明IToolStripMenuItem
        '
        Me.一覧表の説明IToolStripMenuItem.Name = "一覧表の説明IToolStripMenuItem"
        Me.一覧表の説明IToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.一覧表の説明IToolStripMenuItem.Text = "一覧表の説明(&O)"
        '
        '重複チェックFToolStripMenuItem
        '
        Me.重複チェックFToolStripMenuItem.Name = "重複チェックFToolStripMenuItem"
        Me.重複チェックFToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.重複チェックFToolStripMenuItem.Text = "重複チェックの説明(&F)"
        '
        '検索の説明ToolStripMenuItem
        '
        Me.検索の説明ToolStripMenuItem.Name = "検索の説明ToolStripMenuItem"
        Me.検索の説明ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.検索の説明ToolStripMenuItem.Text = "検索の説明(&K)"
        '
        'その他BToolStripMenuItem
        '
        Me.その他BToolStripMenuItem.Name = "その他BToolStripMenuItem"
        Me.その他BToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.その他BToolStripMenuItem.Text = "その他(&B)"
        '
        'バージョン情報VToolStripMenuItem
        '
        Me.バージョン情報VToolStripMenuItem.Name = "バージョン情報VToolStripMenuItem"
        Me.バージョン情報VToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.バージョン情報VToolStripMenuItem.Text = "バージョン情報(&V)"
        '
        'ライセンスキー登録ToolStripMenuItem
        '
        Me.ライセンスキー登録ToolStripMenuItem.Name = "ライセンスキー登録ToolStripMenuItem"
        Me.ライセンスキー登録ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ライセンスキー登録ToolStripMenuItem.Text = "ライセンスキー登録(&R)"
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
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem2.Text = "フォルダを開く(&O)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(186, 22)
        Me.ToolStripMenuItem3.Text = "ファイルの削除と記録(&D)"
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(173, 622)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(76, 16)
        Me.RadioButton2.TabIndex = 64
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "表示しない"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.ForeColor = System.Drawing.Color.Red
        Me.RadioButton1.Location = New System.Drawing.Point(22, 622)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(93, 16)
        Me.RadioButton1.TabIndex = 63
        Me.RadioButton1.Text = "削除ファイル名"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(110, 624)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 12)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "も表示する"
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = My.MySettings.Default.CheckBox1
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "CheckBox1", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBox1.Location = New System.Drawing.Point(428, 623)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox1.TabIndex = 65
        Me.CheckBox1.Text = "説明の表示"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(947, 669)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonEND)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FlNmKanri　リムーバブルメディアのファイル名を統合し管理する（高速簡易版） 2.02"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
