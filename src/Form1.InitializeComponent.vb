Partial Class  Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle8 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle9 = New System.Windows.Forms.DataGridViewCellStyle
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DesDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MaskDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NextDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ad = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.time = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsroute = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataDataSet = New vision_console.dataDataSet
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.InterfaceBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btngetdata = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_duankou = New System.Windows.Forms.ToolStripButton
        Me.btn_luyoubiao = New System.Windows.Forms.ToolStripButton
        Me.btn_celueluyou = New System.Windows.Forms.ToolStripButton
        Me.btn_jingtailuyou = New System.Windows.Forms.ToolStripButton
        Me.btn_acl = New System.Windows.Forms.ToolStripButton
        Me.btn_arp = New System.Windows.Forms.ToolStripButton
        Me.btn_wendu = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnuser = New System.Windows.Forms.ToolStripMenuItem
        Me.日志ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.用户管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.注册ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.注册ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.关于ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.帮助ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DataGridView3 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.mingming = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.bsacl = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridView4 = New System.Windows.Forms.DataGridView
        Me.XuhaoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProtocolDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AddressDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.mac = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AgeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InterfaceDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsarp = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataDataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.按点击列筛选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.取消筛选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.label4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Button1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.usernametext = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.passwordtext = New System.Windows.Forms.TextBox
        Me.enablepasswordtext = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button_addacl = New System.Windows.Forms.Button
        Me.Button_delacl = New System.Windows.Forms.Button
        Me.bslog = New System.Windows.Forms.BindingSource(Me.components)
        Me.LogBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.StaticrouTableAdapter = New vision_console.dataDataSetTableAdapters.staticrouTableAdapter
        Me.bsint = New System.Windows.Forms.BindingSource(Me.components)
        Me.InterfaceTableAdapter = New vision_console.dataDataSetTableAdapters.interfaceTableAdapter
        Me.AccesslistTableAdapter = New vision_console.dataDataSetTableAdapters.accesslistTableAdapter
        Me.ArpTableAdapter = New vision_console.dataDataSetTableAdapters.arpTableAdapter
        Me.LogTableAdapter = New vision_console.dataDataSetTableAdapters.logTableAdapter
        Me.bsuser = New System.Windows.Forms.BindingSource(Me.components)
        Me.UserTableAdapter = New vision_console.dataDataSetTableAdapters.userTableAdapter
        Me.bshistory = New System.Windows.Forms.BindingSource(Me.components)
        Me.HistoryTableAdapter = New vision_console.dataDataSetTableAdapters.historyTableAdapter
        Me.Label13 = New System.Windows.Forms.Label
        Me.xuhao = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InterfaceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.inputrate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.outputrate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ipaddress = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.stat = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.admin_boo = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.现在购买ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsroute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InterfaceBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsacl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsarp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.bslog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.bsint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsuser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bshistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 545)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(613, 147)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.type, Me.DesDataGridViewTextBoxColumn, Me.MaskDataGridViewTextBoxColumn, Me.NextDataGridViewTextBoxColumn, Me.ad, Me.time})
        Me.DataGridView1.DataSource = Me.bsroute
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Location = New System.Drawing.Point(0, 138)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(724, 408)
        Me.DataGridView1.TabIndex = 7
        Me.DataGridView1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "xuhao"
        Me.DataGridViewTextBoxColumn2.HeaderText = "序号"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 70
        '
        'type
        '
        Me.type.DataPropertyName = "type"
        Me.type.HeaderText = "路由类型"
        Me.type.Name = "type"
        Me.type.ReadOnly = True
        Me.type.Width = 80
        '
        'DesDataGridViewTextBoxColumn
        '
        Me.DesDataGridViewTextBoxColumn.DataPropertyName = "des"
        Me.DesDataGridViewTextBoxColumn.HeaderText = "目的网络"
        Me.DesDataGridViewTextBoxColumn.Name = "DesDataGridViewTextBoxColumn"
        Me.DesDataGridViewTextBoxColumn.ReadOnly = True
        '
        'MaskDataGridViewTextBoxColumn
        '
        Me.MaskDataGridViewTextBoxColumn.DataPropertyName = "mask"
        Me.MaskDataGridViewTextBoxColumn.HeaderText = "子网"
        Me.MaskDataGridViewTextBoxColumn.Name = "MaskDataGridViewTextBoxColumn"
        Me.MaskDataGridViewTextBoxColumn.ReadOnly = True
        Me.MaskDataGridViewTextBoxColumn.Width = 120
        '
        'NextDataGridViewTextBoxColumn
        '
        Me.NextDataGridViewTextBoxColumn.DataPropertyName = "next"
        Me.NextDataGridViewTextBoxColumn.HeaderText = "下一跳"
        Me.NextDataGridViewTextBoxColumn.Name = "NextDataGridViewTextBoxColumn"
        Me.NextDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ad
        '
        Me.ad.DataPropertyName = "ad"
        Me.ad.HeaderText = "管理距离/度量值"
        Me.ad.Name = "ad"
        Me.ad.ReadOnly = True
        Me.ad.Width = 120
        '
        'time
        '
        Me.time.DataPropertyName = "time"
        Me.time.HeaderText = "生成时间"
        Me.time.Name = "time"
        Me.time.ReadOnly = True
        '
        'bsroute
        '
        Me.bsroute.DataMember = "staticrou"
        Me.bsroute.DataSource = Me.DataDataSet
        '
        'DataDataSet
        '
        Me.DataDataSet.DataSetName = "dataDataSet"
        Me.DataDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AutoGenerateColumns = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.xuhao, Me.InterfaceDataGridViewTextBoxColumn, Me.inputrate, Me.outputrate, Me.DescriptionDataGridViewTextBoxColumn, Me.ipaddress, Me.stat, Me.admin_boo, Me.Column2})
        Me.DataGridView2.DataSource = Me.InterfaceBindingSource
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView2.Location = New System.Drawing.Point(0, 138)
        Me.DataGridView2.Name = "DataGridView2"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView2.RowTemplate.Height = 23
        Me.DataGridView2.Size = New System.Drawing.Size(923, 408)
        Me.DataGridView2.TabIndex = 15
        Me.DataGridView2.Visible = False
        '
        'InterfaceBindingSource
        '
        Me.InterfaceBindingSource.DataMember = "interface"
        Me.InterfaceBindingSource.DataSource = Me.DataDataSet
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(730, 390)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(118, 30)
        Me.Button13.TabIndex = 16
        Me.Button13.Text = "sh ip route"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(730, 426)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(118, 30)
        Me.Button14.TabIndex = 17
        Me.Button14.Text = "sh int "
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.CausesValidation = False
        Me.TextBox2.Location = New System.Drawing.Point(301, 671)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(212, 21)
        Me.TextBox2.TabIndex = 18
        Me.TextBox2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "登录主机ip："
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(649, 665)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 24
        Me.Button15.Text = "76"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(649, 694)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 23)
        Me.Button16.TabIndex = 25
        Me.Button16.Text = "65"
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(730, 665)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(118, 30)
        Me.Button19.TabIndex = 29
        Me.Button19.Text = "sh int 树"
        Me.Button19.UseVisualStyleBackColor = True
        Me.Button19.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btngetdata, Me.ToolStripSeparator1, Me.btn_duankou, Me.btn_luyoubiao, Me.btn_celueluyou, Me.btn_jingtailuyou, Me.btn_acl, Me.btn_arp, Me.btn_wendu, Me.ToolStripButton7, Me.ToolStripButton9, Me.ToolStripButton1, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(935, 39)
        Me.ToolStrip1.TabIndex = 31
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btngetdata
        '
        Me.btngetdata.BackColor = System.Drawing.Color.White
        Me.btngetdata.Image = CType(resources.GetObject("btngetdata.Image"), System.Drawing.Image)
        Me.btngetdata.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btngetdata.Name = "btngetdata"
        Me.btngetdata.Size = New System.Drawing.Size(65, 36)
        Me.btngetdata.Text = "连接"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'btn_duankou
        '
        Me.btn_duankou.CheckOnClick = True
        Me.btn_duankou.Image = CType(resources.GetObject("btn_duankou.Image"), System.Drawing.Image)
        Me.btn_duankou.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_duankou.Name = "btn_duankou"
        Me.btn_duankou.Size = New System.Drawing.Size(65, 36)
        Me.btn_duankou.Text = "端口"
        '
        'btn_luyoubiao
        '
        Me.btn_luyoubiao.Image = CType(resources.GetObject("btn_luyoubiao.Image"), System.Drawing.Image)
        Me.btn_luyoubiao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_luyoubiao.Name = "btn_luyoubiao"
        Me.btn_luyoubiao.Size = New System.Drawing.Size(77, 36)
        Me.btn_luyoubiao.Text = "路由表"
        '
        'btn_celueluyou
        '
        Me.btn_celueluyou.CheckOnClick = True
        Me.btn_celueluyou.Image = CType(resources.GetObject("btn_celueluyou.Image"), System.Drawing.Image)
        Me.btn_celueluyou.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_celueluyou.Name = "btn_celueluyou"
        Me.btn_celueluyou.Size = New System.Drawing.Size(89, 36)
        Me.btn_celueluyou.Text = "策略路由"
        '
        'btn_jingtailuyou
        '
        Me.btn_jingtailuyou.Image = CType(resources.GetObject("btn_jingtailuyou.Image"), System.Drawing.Image)
        Me.btn_jingtailuyou.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_jingtailuyou.Name = "btn_jingtailuyou"
        Me.btn_jingtailuyou.Size = New System.Drawing.Size(89, 36)
        Me.btn_jingtailuyou.Text = "静态路由"
        '
        'btn_acl
        '
        Me.btn_acl.CheckOnClick = True
        Me.btn_acl.Image = CType(resources.GetObject("btn_acl.Image"), System.Drawing.Image)
        Me.btn_acl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_acl.Name = "btn_acl"
        Me.btn_acl.Size = New System.Drawing.Size(113, 36)
        Me.btn_acl.Text = "访问控制列表"
        '
        'btn_arp
        '
        Me.btn_arp.CheckOnClick = True
        Me.btn_arp.Image = CType(resources.GetObject("btn_arp.Image"), System.Drawing.Image)
        Me.btn_arp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_arp.Name = "btn_arp"
        Me.btn_arp.Size = New System.Drawing.Size(83, 36)
        Me.btn_arp.Text = "arp列表"
        '
        'btn_wendu
        '
        Me.btn_wendu.CheckOnClick = True
        Me.btn_wendu.Image = CType(resources.GetObject("btn_wendu.Image"), System.Drawing.Image)
        Me.btn_wendu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_wendu.Name = "btn_wendu"
        Me.btn_wendu.Size = New System.Drawing.Size(89, 36)
        Me.btn_wendu.Text = "设备温度"
        Me.btn_wendu.Visible = False
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(65, 36)
        Me.ToolStripButton7.Text = "2948"
        Me.ToolStripButton7.Visible = False
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(65, 36)
        Me.ToolStripButton9.Text = "6509"
        Me.ToolStripButton9.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(65, 36)
        Me.ToolStripButton1.Text = "7609"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(65, 36)
        Me.ToolStripButton2.Text = "8510"
        Me.ToolStripButton2.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件ToolStripMenuItem, Me.btnuser, Me.注册ToolStripMenuItem, Me.现在购买ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(935, 24)
        Me.MenuStrip1.TabIndex = 32
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件ToolStripMenuItem
        '
        Me.文件ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.退出ToolStripMenuItem})
        Me.文件ToolStripMenuItem.Name = "文件ToolStripMenuItem"
        Me.文件ToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.文件ToolStripMenuItem.Text = "文件(&F)"
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        'btnuser
        '
        Me.btnuser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.日志ToolStripMenuItem, Me.用户管理ToolStripMenuItem})
        Me.btnuser.Name = "btnuser"
        Me.btnuser.Size = New System.Drawing.Size(65, 20)
        Me.btnuser.Text = "系统管理"
        '
        '日志ToolStripMenuItem
        '
        Me.日志ToolStripMenuItem.Name = "日志ToolStripMenuItem"
        Me.日志ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.日志ToolStripMenuItem.Text = "日志"
        '
        '用户管理ToolStripMenuItem
        '
        Me.用户管理ToolStripMenuItem.Name = "用户管理ToolStripMenuItem"
        Me.用户管理ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.用户管理ToolStripMenuItem.Text = "用户管理"
        '
        '注册ToolStripMenuItem
        '
        Me.注册ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.注册ToolStripMenuItem1, Me.关于ToolStripMenuItem, Me.帮助ToolStripMenuItem})
        Me.注册ToolStripMenuItem.Name = "注册ToolStripMenuItem"
        Me.注册ToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.注册ToolStripMenuItem.Text = "产品信息"
        '
        '注册ToolStripMenuItem1
        '
        Me.注册ToolStripMenuItem1.Name = "注册ToolStripMenuItem1"
        Me.注册ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.注册ToolStripMenuItem1.Text = "注册"
        '
        '关于ToolStripMenuItem
        '
        Me.关于ToolStripMenuItem.Name = "关于ToolStripMenuItem"
        Me.关于ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.关于ToolStripMenuItem.Text = "关于"
        '
        '帮助ToolStripMenuItem
        '
        Me.帮助ToolStripMenuItem.Name = "帮助ToolStripMenuItem"
        Me.帮助ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.帮助ToolStripMenuItem.Text = "帮助"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AutoGenerateColumns = False
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.NameDataGridViewTextBoxColumn, Me.mingming, Me.Column1})
        Me.DataGridView3.DataSource = Me.bsacl
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView3.Location = New System.Drawing.Point(0, 138)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView3.RowTemplate.Height = 23
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.Size = New System.Drawing.Size(724, 408)
        Me.DataGridView3.TabIndex = 33
        Me.DataGridView3.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "xuhao"
        Me.DataGridViewTextBoxColumn1.HeaderText = "序号"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 60
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "name"
        Me.NameDataGridViewTextBoxColumn.HeaderText = "名称"
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        Me.NameDataGridViewTextBoxColumn.Width = 300
        '
        'mingming
        '
        Me.mingming.DataPropertyName = "mingming"
        Me.mingming.HeaderText = "命名acl"
        Me.mingming.Name = "mingming"
        Me.mingming.ReadOnly = True
        '
        'Column1
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = "编辑"
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Text = "编辑"
        Me.Column1.Width = 60
        '
        'bsacl
        '
        Me.bsacl.DataMember = "accesslist"
        Me.bsacl.DataSource = Me.DataDataSet
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.AutoGenerateColumns = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.XuhaoDataGridViewTextBoxColumn, Me.ProtocolDataGridViewTextBoxColumn, Me.AddressDataGridViewTextBoxColumn, Me.mac, Me.AgeDataGridViewTextBoxColumn, Me.TypeDataGridViewTextBoxColumn, Me.InterfaceDataGridViewTextBoxColumn1})
        Me.DataGridView4.DataSource = Me.bsarp
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView4.Location = New System.Drawing.Point(0, 138)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.ReadOnly = True
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridView4.RowTemplate.Height = 23
        Me.DataGridView4.Size = New System.Drawing.Size(793, 408)
        Me.DataGridView4.TabIndex = 34
        Me.DataGridView4.Visible = False
        '
        'XuhaoDataGridViewTextBoxColumn
        '
        Me.XuhaoDataGridViewTextBoxColumn.DataPropertyName = "xuhao"
        Me.XuhaoDataGridViewTextBoxColumn.HeaderText = "序号"
        Me.XuhaoDataGridViewTextBoxColumn.Name = "XuhaoDataGridViewTextBoxColumn"
        Me.XuhaoDataGridViewTextBoxColumn.ReadOnly = True
        Me.XuhaoDataGridViewTextBoxColumn.Width = 60
        '
        'ProtocolDataGridViewTextBoxColumn
        '
        Me.ProtocolDataGridViewTextBoxColumn.DataPropertyName = "Protocol"
        Me.ProtocolDataGridViewTextBoxColumn.HeaderText = "协议"
        Me.ProtocolDataGridViewTextBoxColumn.Name = "ProtocolDataGridViewTextBoxColumn"
        Me.ProtocolDataGridViewTextBoxColumn.ReadOnly = True
        '
        'AddressDataGridViewTextBoxColumn
        '
        Me.AddressDataGridViewTextBoxColumn.DataPropertyName = "Address"
        Me.AddressDataGridViewTextBoxColumn.HeaderText = "ip地址"
        Me.AddressDataGridViewTextBoxColumn.Name = "AddressDataGridViewTextBoxColumn"
        Me.AddressDataGridViewTextBoxColumn.ReadOnly = True
        Me.AddressDataGridViewTextBoxColumn.Width = 130
        '
        'mac
        '
        Me.mac.DataPropertyName = "mac"
        Me.mac.HeaderText = "mac地址"
        Me.mac.Name = "mac"
        Me.mac.ReadOnly = True
        '
        'AgeDataGridViewTextBoxColumn
        '
        Me.AgeDataGridViewTextBoxColumn.DataPropertyName = "Age"
        Me.AgeDataGridViewTextBoxColumn.HeaderText = "生存时间(分钟)"
        Me.AgeDataGridViewTextBoxColumn.Name = "AgeDataGridViewTextBoxColumn"
        Me.AgeDataGridViewTextBoxColumn.ReadOnly = True
        Me.AgeDataGridViewTextBoxColumn.Width = 120
        '
        'TypeDataGridViewTextBoxColumn
        '
        Me.TypeDataGridViewTextBoxColumn.DataPropertyName = "Type"
        Me.TypeDataGridViewTextBoxColumn.HeaderText = "类型"
        Me.TypeDataGridViewTextBoxColumn.Name = "TypeDataGridViewTextBoxColumn"
        Me.TypeDataGridViewTextBoxColumn.ReadOnly = True
        '
        'InterfaceDataGridViewTextBoxColumn1
        '
        Me.InterfaceDataGridViewTextBoxColumn1.DataPropertyName = "Interface"
        Me.InterfaceDataGridViewTextBoxColumn1.HeaderText = "接口"
        Me.InterfaceDataGridViewTextBoxColumn1.Name = "InterfaceDataGridViewTextBoxColumn1"
        Me.InterfaceDataGridViewTextBoxColumn1.ReadOnly = True
        Me.InterfaceDataGridViewTextBoxColumn1.Width = 130
        '
        'bsarp
        '
        Me.bsarp.DataMember = "arp"
        Me.bsarp.DataSource = Me.DataDataSetBindingSource
        Me.bsarp.Filter = ""
        '
        'DataDataSetBindingSource
        '
        Me.DataDataSetBindingSource.DataSource = Me.DataDataSet
        Me.DataDataSetBindingSource.Position = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.按点击列筛选ToolStripMenuItem, Me.取消筛选ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 48)
        '
        '按点击列筛选ToolStripMenuItem
        '
        Me.按点击列筛选ToolStripMenuItem.Name = "按点击列筛选ToolStripMenuItem"
        Me.按点击列筛选ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.按点击列筛选ToolStripMenuItem.Text = "按选定列筛选"
        '
        '取消筛选ToolStripMenuItem
        '
        Me.取消筛选ToolStripMenuItem.Name = "取消筛选ToolStripMenuItem"
        Me.取消筛选ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.取消筛选ToolStripMenuItem.Text = "取消筛选"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.label4})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 724)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(935, 22)
        Me.StatusStrip1.TabIndex = 36
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'label4
        '
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(0, 17)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(539, 678)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 16)
        Me.Button1.TabIndex = 39
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(92, 14)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(152, 20)
        Me.ComboBox1.TabIndex = 40
        '
        'usernametext
        '
        Me.usernametext.Enabled = False
        Me.usernametext.Location = New System.Drawing.Point(331, 11)
        Me.usernametext.Name = "usernametext"
        Me.usernametext.Size = New System.Drawing.Size(133, 21)
        Me.usernametext.TabIndex = 41
        Me.usernametext.UseSystemPasswordChar = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(259, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox1.TabIndex = 43
        Me.CheckBox1.Text = "用户名："
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(470, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "密码："
        '
        'passwordtext
        '
        Me.passwordtext.Location = New System.Drawing.Point(511, 11)
        Me.passwordtext.Name = "passwordtext"
        Me.passwordtext.Size = New System.Drawing.Size(151, 21)
        Me.passwordtext.TabIndex = 45
        Me.passwordtext.UseSystemPasswordChar = True
        '
        'enablepasswordtext
        '
        Me.enablepasswordtext.Location = New System.Drawing.Point(750, 11)
        Me.enablepasswordtext.Name = "enablepasswordtext"
        Me.enablepasswordtext.Size = New System.Drawing.Size(155, 21)
        Me.enablepasswordtext.TabIndex = 46
        Me.enablepasswordtext.UseSystemPasswordChar = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(668, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "enable密码："
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(751, 97)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox2.TabIndex = 48
        Me.CheckBox2.Text = "记录密码"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(759, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(101, 21)
        Me.Button2.TabIndex = 49
        Me.Button2.Text = "清空登录记录"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button_addacl
        '
        Me.Button_addacl.Location = New System.Drawing.Point(741, 530)
        Me.Button_addacl.Name = "Button_addacl"
        Me.Button_addacl.Size = New System.Drawing.Size(107, 23)
        Me.Button_addacl.TabIndex = 50
        Me.Button_addacl.Text = "增加acl"
        Me.Button_addacl.UseVisualStyleBackColor = True
        Me.Button_addacl.Visible = False
        '
        'Button_delacl
        '
        Me.Button_delacl.Location = New System.Drawing.Point(741, 570)
        Me.Button_delacl.Name = "Button_delacl"
        Me.Button_delacl.Size = New System.Drawing.Size(107, 23)
        Me.Button_delacl.TabIndex = 51
        Me.Button_delacl.Text = "删除选定acl"
        Me.Button_delacl.UseVisualStyleBackColor = True
        Me.Button_delacl.Visible = False
        '
        'bslog
        '
        Me.bslog.DataSource = Me.LogBindingSource
        '
        'LogBindingSource
        '
        Me.LogBindingSource.DataMember = "log"
        Me.LogBindingSource.DataSource = Me.DataDataSetBindingSource
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.usernametext)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.passwordtext)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.enablepasswordtext)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(911, 66)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(92, 40)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(91, 23)
        Me.Button3.TabIndex = 49
        Me.Button3.Text = "清空登录历史"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(472, 44)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox3.TabIndex = 48
        Me.CheckBox3.Text = "保存密码"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'StaticrouTableAdapter
        '
        Me.StaticrouTableAdapter.ClearBeforeFill = True
        '
        'bsint
        '
        Me.bsint.DataMember = "interface"
        Me.bsint.DataSource = Me.DataDataSet
        '
        'InterfaceTableAdapter
        '
        Me.InterfaceTableAdapter.ClearBeforeFill = True
        '
        'AccesslistTableAdapter
        '
        Me.AccesslistTableAdapter.ClearBeforeFill = True
        '
        'ArpTableAdapter
        '
        Me.ArpTableAdapter.ClearBeforeFill = True
        '
        'LogTableAdapter
        '
        Me.LogTableAdapter.ClearBeforeFill = True
        '
        'bsuser
        '
        Me.bsuser.DataMember = "user"
        Me.bsuser.DataSource = Me.DataDataSet
        '
        'UserTableAdapter
        '
        Me.UserTableAdapter.ClearBeforeFill = True
        '
        'bshistory
        '
        Me.bshistory.DataMember = "history"
        Me.bshistory.DataSource = Me.DataDataSet
        '
        'HistoryTableAdapter
        '
        Me.HistoryTableAdapter.ClearBeforeFill = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label13.Location = New System.Drawing.Point(503, 390)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 35)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Label13"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.Visible = False
        '
        'xuhao
        '
        Me.xuhao.DataPropertyName = "xuhao"
        Me.xuhao.HeaderText = "序号"
        Me.xuhao.Name = "xuhao"
        Me.xuhao.ReadOnly = True
        Me.xuhao.Width = 60
        '
        'InterfaceDataGridViewTextBoxColumn
        '
        Me.InterfaceDataGridViewTextBoxColumn.DataPropertyName = "interface"
        Me.InterfaceDataGridViewTextBoxColumn.HeaderText = "接口"
        Me.InterfaceDataGridViewTextBoxColumn.Name = "InterfaceDataGridViewTextBoxColumn"
        Me.InterfaceDataGridViewTextBoxColumn.ReadOnly = True
        Me.InterfaceDataGridViewTextBoxColumn.Width = 150
        '
        'inputrate
        '
        Me.inputrate.DataPropertyName = "inputrate"
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.inputrate.DefaultCellStyle = DataGridViewCellStyle8
        Me.inputrate.HeaderText = "进入流量(Mbit/s)"
        Me.inputrate.Name = "inputrate"
        Me.inputrate.ReadOnly = True
        '
        'outputrate
        '
        Me.outputrate.DataPropertyName = "outputrate"
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.outputrate.DefaultCellStyle = DataGridViewCellStyle9
        Me.outputrate.HeaderText = "输出流量(Mbit/s)"
        Me.outputrate.Name = "outputrate"
        Me.outputrate.ReadOnly = True
        '
        'DescriptionDataGridViewTextBoxColumn
        '
        Me.DescriptionDataGridViewTextBoxColumn.DataPropertyName = "description"
        Me.DescriptionDataGridViewTextBoxColumn.HeaderText = "描述"
        Me.DescriptionDataGridViewTextBoxColumn.Name = "DescriptionDataGridViewTextBoxColumn"
        Me.DescriptionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ipaddress
        '
        Me.ipaddress.DataPropertyName = "ipaddress"
        Me.ipaddress.HeaderText = "主ip地址"
        Me.ipaddress.Name = "ipaddress"
        Me.ipaddress.ReadOnly = True
        '
        'stat
        '
        Me.stat.DataPropertyName = "stat_boo"
        Me.stat.HeaderText = "端口状态"
        Me.stat.Name = "stat"
        Me.stat.ReadOnly = True
        Me.stat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.stat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.stat.Width = 80
        '
        'admin_boo
        '
        Me.admin_boo.DataPropertyName = "admin_boo"
        Me.admin_boo.HeaderText = "管理启用"
        Me.admin_boo.Name = "admin_boo"
        Me.admin_boo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.admin_boo.Width = 80
        '
        'Column2
        '
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        Me.Column2.Text = "编辑"
        Me.Column2.UseColumnTextForButtonValue = True
        Me.Column2.Width = 50
        '
        '现在购买ToolStripMenuItem
        '
        Me.现在购买ToolStripMenuItem.Name = "现在购买ToolStripMenuItem"
        Me.现在购买ToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.现在购买ToolStripMenuItem.Text = "现在购买"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(935, 746)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_delacl)
        Me.Controls.Add(Me.Button_addacl)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.DataGridView4)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "思科伴侣"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsroute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InterfaceBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsacl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsarp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.bslog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.bsint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsuser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bshistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
