<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myFormMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myFormMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList_16px = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.myTabControl = New System.Windows.Forms.TabControl()
        Me.myTabPage_File = New System.Windows.Forms.TabPage()
        Me.myDataGridView_File = New System.Windows.Forms.DataGridView()
        Me.myTabPage_Folder = New System.Windows.Forms.TabPage()
        Me.myDataGridView_Folder = New System.Windows.Forms.DataGridView()
        Me.SerialNoFolder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListNo2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FolderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateTimeFolder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FolderSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CountFiles = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dummy2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox_Language = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Jpn = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Eng = New System.Windows.Forms.RadioButton()
        Me.myButton_Restore = New System.Windows.Forms.Button()
        Me.myButton_Sort = New System.Windows.Forms.Button()
        Me.myButton_Option = New System.Windows.Forms.Button()
        Me.myButton_Down = New System.Windows.Forms.Button()
        Me.myButton_Exit = New System.Windows.Forms.Button()
        Me.myButton_Up = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList_32px = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SerialNoFile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateTimeFile = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Extension = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FileSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1.SuspendLayout()
        Me.myTabControl.SuspendLayout()
        Me.myTabPage_File.SuspendLayout()
        CType(Me.myDataGridView_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.myTabPage_Folder.SuspendLayout()
        CType(Me.myDataGridView_Folder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox_Language.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList_16px
        '
        Me.ImageList_16px.ImageStream = CType(resources.GetObject("ImageList_16px.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_16px.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_16px.Images.SetKeyName(0, "16px_folder_close.ico")
        Me.ImageList_16px.Images.SetKeyName(1, "16px_folder_open.ico")
        Me.ImageList_16px.Images.SetKeyName(2, "16px_drive_removable.ico")
        Me.ImageList_16px.Images.SetKeyName(3, "16px_drive_fixed.ico")
        Me.ImageList_16px.Images.SetKeyName(4, "16px_Drive_Network.ico")
        Me.ImageList_16px.Images.SetKeyName(5, "16px_drive_cd.ico")
        Me.ImageList_16px.Images.SetKeyName(6, "16px_Drive_Ram.ico")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 536)
        Me.StatusStrip1.MinimumSize = New System.Drawing.Size(0, 25)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 25)
        Me.StatusStrip1.TabIndex = 38
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 19)
        Me.ToolStripProgressBar1.Step = 2
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(619, 20)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripStatusLabel2.Text = "ver 1.1"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'myTabControl
        '
        Me.myTabControl.Controls.Add(Me.myTabPage_File)
        Me.myTabControl.Controls.Add(Me.myTabPage_Folder)
        Me.myTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myTabControl.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myTabControl.ItemSize = New System.Drawing.Size(120, 30)
        Me.myTabControl.Location = New System.Drawing.Point(0, 0)
        Me.myTabControl.MinimumSize = New System.Drawing.Size(200, 0)
        Me.myTabControl.Name = "myTabControl"
        Me.myTabControl.Padding = New System.Drawing.Point(3, 3)
        Me.myTabControl.SelectedIndex = 0
        Me.myTabControl.Size = New System.Drawing.Size(414, 536)
        Me.myTabControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.myTabControl.TabIndex = 1
        '
        'myTabPage_File
        '
        Me.myTabPage_File.Controls.Add(Me.myDataGridView_File)
        Me.myTabPage_File.Location = New System.Drawing.Point(4, 34)
        Me.myTabPage_File.Name = "myTabPage_File"
        Me.myTabPage_File.Padding = New System.Windows.Forms.Padding(3)
        Me.myTabPage_File.Size = New System.Drawing.Size(406, 498)
        Me.myTabPage_File.TabIndex = 0
        Me.myTabPage_File.Text = "File"
        Me.myTabPage_File.UseVisualStyleBackColor = True
        '
        'myDataGridView_File
        '
        Me.myDataGridView_File.AllowUserToAddRows = False
        Me.myDataGridView_File.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.myDataGridView_File.BackgroundColor = System.Drawing.SystemColors.Info
        Me.myDataGridView_File.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.myDataGridView_File.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.myDataGridView_File.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.myDataGridView_File.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SerialNoFile, Me.ListNo, Me.FileName, Me.DateTimeFile, Me.Extension, Me.FileSize, Me.Column1})
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.myDataGridView_File.DefaultCellStyle = DataGridViewCellStyle28
        Me.myDataGridView_File.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myDataGridView_File.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.myDataGridView_File.Location = New System.Drawing.Point(3, 3)
        Me.myDataGridView_File.Name = "myDataGridView_File"
        Me.myDataGridView_File.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.myDataGridView_File.RowHeadersVisible = False
        Me.myDataGridView_File.RowTemplate.Height = 21
        Me.myDataGridView_File.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.myDataGridView_File.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.myDataGridView_File.Size = New System.Drawing.Size(400, 492)
        Me.myDataGridView_File.StandardTab = True
        Me.myDataGridView_File.TabIndex = 2
        '
        'myTabPage_Folder
        '
        Me.myTabPage_Folder.Controls.Add(Me.myDataGridView_Folder)
        Me.myTabPage_Folder.Location = New System.Drawing.Point(4, 34)
        Me.myTabPage_Folder.Name = "myTabPage_Folder"
        Me.myTabPage_Folder.Padding = New System.Windows.Forms.Padding(3)
        Me.myTabPage_Folder.Size = New System.Drawing.Size(406, 498)
        Me.myTabPage_Folder.TabIndex = 1
        Me.myTabPage_Folder.Text = "Folder"
        Me.myTabPage_Folder.UseVisualStyleBackColor = True
        '
        'myDataGridView_Folder
        '
        Me.myDataGridView_Folder.AllowUserToAddRows = False
        Me.myDataGridView_Folder.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.myDataGridView_Folder.BackgroundColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.myDataGridView_Folder.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.myDataGridView_Folder.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.myDataGridView_Folder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.myDataGridView_Folder.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SerialNoFolder, Me.ListNo2, Me.FolderName, Me.DateTimeFolder, Me.FolderSize, Me.CountFiles, Me.dummy2})
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.myDataGridView_Folder.DefaultCellStyle = DataGridViewCellStyle30
        Me.myDataGridView_Folder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myDataGridView_Folder.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.myDataGridView_Folder.Location = New System.Drawing.Point(3, 3)
        Me.myDataGridView_Folder.Name = "myDataGridView_Folder"
        Me.myDataGridView_Folder.RowHeadersVisible = False
        Me.myDataGridView_Folder.RowTemplate.Height = 21
        Me.myDataGridView_Folder.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.myDataGridView_Folder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.myDataGridView_Folder.Size = New System.Drawing.Size(400, 492)
        Me.myDataGridView_Folder.StandardTab = True
        Me.myDataGridView_Folder.TabIndex = 32
        '
        'SerialNoFolder
        '
        Me.SerialNoFolder.HeaderText = "SerialNo"
        Me.SerialNoFolder.Name = "SerialNoFolder"
        Me.SerialNoFolder.Visible = False
        Me.SerialNoFolder.Width = 80
        '
        'ListNo2
        '
        Me.ListNo2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ListNo2.DefaultCellStyle = DataGridViewCellStyle31
        Me.ListNo2.FillWeight = 30.0!
        Me.ListNo2.HeaderText = ""
        Me.ListNo2.MinimumWidth = 30
        Me.ListNo2.Name = "ListNo2"
        Me.ListNo2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ListNo2.Width = 30
        '
        'FolderName
        '
        Me.FolderName.FillWeight = 200.0!
        Me.FolderName.HeaderText = "名前"
        Me.FolderName.MinimumWidth = 20
        Me.FolderName.Name = "FolderName"
        Me.FolderName.Width = 250
        '
        'DateTimeFolder
        '
        DataGridViewCellStyle32.Format = "g"
        DataGridViewCellStyle32.NullValue = Nothing
        Me.DateTimeFolder.DefaultCellStyle = DataGridViewCellStyle32
        Me.DateTimeFolder.FillWeight = 160.0!
        Me.DateTimeFolder.HeaderText = "更新日時"
        Me.DateTimeFolder.MinimumWidth = 20
        Me.DateTimeFolder.Name = "DateTimeFolder"
        Me.DateTimeFolder.Width = 160
        '
        'FolderSize
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0 "" KB"""
        DataGridViewCellStyle2.NullValue = Nothing
        Me.FolderSize.DefaultCellStyle = DataGridViewCellStyle2
        Me.FolderSize.HeaderText = "サイズ"
        Me.FolderSize.MinimumWidth = 20
        Me.FolderSize.Name = "FolderSize"
        Me.FolderSize.Visible = False
        '
        'CountFiles
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#""  """
        DataGridViewCellStyle3.NullValue = Nothing
        Me.CountFiles.DefaultCellStyle = DataGridViewCellStyle3
        Me.CountFiles.HeaderText = "ファイル数"
        Me.CountFiles.MinimumWidth = 20
        Me.CountFiles.Name = "CountFiles"
        Me.CountFiles.Width = 80
        '
        'dummy2
        '
        Me.dummy2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dummy2.HeaderText = ""
        Me.dummy2.MinimumWidth = 20
        Me.dummy2.Name = "dummy2"
        Me.dummy2.ReadOnly = True
        Me.dummy2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dummy2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox_Language)
        Me.Panel2.Controls.Add(Me.myButton_Restore)
        Me.Panel2.Controls.Add(Me.myButton_Sort)
        Me.Panel2.Controls.Add(Me.myButton_Option)
        Me.Panel2.Controls.Add(Me.myButton_Down)
        Me.Panel2.Controls.Add(Me.myButton_Exit)
        Me.Panel2.Controls.Add(Me.myButton_Up)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(674, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(110, 536)
        Me.Panel2.TabIndex = 41
        '
        'GroupBox_Language
        '
        Me.GroupBox_Language.Controls.Add(Me.RadioButton_Jpn)
        Me.GroupBox_Language.Controls.Add(Me.RadioButton_Eng)
        Me.GroupBox_Language.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox_Language.Location = New System.Drawing.Point(5, 329)
        Me.GroupBox_Language.Name = "GroupBox_Language"
        Me.GroupBox_Language.Size = New System.Drawing.Size(98, 74)
        Me.GroupBox_Language.TabIndex = 9
        Me.GroupBox_Language.TabStop = False
        Me.GroupBox_Language.Text = "言語"
        '
        'RadioButton_Jpn
        '
        Me.RadioButton_Jpn.AutoSize = True
        Me.RadioButton_Jpn.Location = New System.Drawing.Point(6, 21)
        Me.RadioButton_Jpn.Name = "RadioButton_Jpn"
        Me.RadioButton_Jpn.Size = New System.Drawing.Size(72, 23)
        Me.RadioButton_Jpn.TabIndex = 0
        Me.RadioButton_Jpn.TabStop = True
        Me.RadioButton_Jpn.Text = "日本語"
        Me.RadioButton_Jpn.UseVisualStyleBackColor = True
        '
        'RadioButton_Eng
        '
        Me.RadioButton_Eng.AutoSize = True
        Me.RadioButton_Eng.Location = New System.Drawing.Point(6, 44)
        Me.RadioButton_Eng.Name = "RadioButton_Eng"
        Me.RadioButton_Eng.Size = New System.Drawing.Size(78, 23)
        Me.RadioButton_Eng.TabIndex = 37
        Me.RadioButton_Eng.TabStop = True
        Me.RadioButton_Eng.Text = "English"
        Me.RadioButton_Eng.UseVisualStyleBackColor = True
        '
        'myButton_Restore
        '
        Me.myButton_Restore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myButton_Restore.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myButton_Restore.Location = New System.Drawing.Point(4, 115)
        Me.myButton_Restore.Name = "myButton_Restore"
        Me.myButton_Restore.Size = New System.Drawing.Size(100, 50)
        Me.myButton_Restore.TabIndex = 5
        Me.myButton_Restore.Text = "解除"
        Me.myButton_Restore.UseVisualStyleBackColor = True
        '
        'myButton_Sort
        '
        Me.myButton_Sort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myButton_Sort.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.myButton_Sort.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myButton_Sort.Location = New System.Drawing.Point(4, 167)
        Me.myButton_Sort.Name = "myButton_Sort"
        Me.myButton_Sort.Size = New System.Drawing.Size(100, 55)
        Me.myButton_Sort.TabIndex = 6
        Me.myButton_Sort.Text = "並べ替え"
        Me.myButton_Sort.UseVisualStyleBackColor = False
        '
        'myButton_Option
        '
        Me.myButton_Option.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myButton_Option.BackColor = System.Drawing.SystemColors.Control
        Me.myButton_Option.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myButton_Option.Location = New System.Drawing.Point(4, 238)
        Me.myButton_Option.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.myButton_Option.Name = "myButton_Option"
        Me.myButton_Option.Size = New System.Drawing.Size(100, 40)
        Me.myButton_Option.TabIndex = 7
        Me.myButton_Option.Text = "設定"
        Me.myButton_Option.UseVisualStyleBackColor = False
        '
        'myButton_Down
        '
        Me.myButton_Down.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myButton_Down.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myButton_Down.Image = CType(resources.GetObject("myButton_Down.Image"), System.Drawing.Image)
        Me.myButton_Down.Location = New System.Drawing.Point(4, 62)
        Me.myButton_Down.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.myButton_Down.Name = "myButton_Down"
        Me.myButton_Down.Size = New System.Drawing.Size(100, 50)
        Me.myButton_Down.TabIndex = 4
        Me.myButton_Down.UseVisualStyleBackColor = True
        '
        'myButton_Exit
        '
        Me.myButton_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myButton_Exit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.myButton_Exit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.myButton_Exit.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myButton_Exit.Location = New System.Drawing.Point(4, 281)
        Me.myButton_Exit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.myButton_Exit.Name = "myButton_Exit"
        Me.myButton_Exit.Size = New System.Drawing.Size(100, 40)
        Me.myButton_Exit.TabIndex = 8
        Me.myButton_Exit.Text = "終了"
        Me.myButton_Exit.UseVisualStyleBackColor = False
        '
        'myButton_Up
        '
        Me.myButton_Up.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myButton_Up.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.myButton_Up.Image = CType(resources.GetObject("myButton_Up.Image"), System.Drawing.Image)
        Me.myButton_Up.Location = New System.Drawing.Point(4, 9)
        Me.myButton_Up.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.myButton_Up.Name = "myButton_Up"
        Me.myButton_Up.Size = New System.Drawing.Size(100, 50)
        Me.myButton_Up.TabIndex = 3
        Me.myButton_Up.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList_32px
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.MinimumSize = New System.Drawing.Size(101, 2)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.ShowNodeToolTips = True
        Me.TreeView1.Size = New System.Drawing.Size(250, 536)
        Me.TreeView1.TabIndex = 0
        '
        'ImageList_32px
        '
        Me.ImageList_32px.ImageStream = CType(resources.GetObject("ImageList_32px.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_32px.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_32px.Images.SetKeyName(0, "32px_folder_close.ico")
        Me.ImageList_32px.Images.SetKeyName(1, "32px_folder_open.ico")
        Me.ImageList_32px.Images.SetKeyName(2, "32px_drive_removable.ico")
        Me.ImageList_32px.Images.SetKeyName(3, "32px_drive_fixed.ico")
        Me.ImageList_32px.Images.SetKeyName(4, "32px_Drive_Network.ico")
        Me.ImageList_32px.Images.SetKeyName(5, "32px_drive_cd.ico")
        Me.ImageList_32px.Images.SetKeyName(6, "32px_Drive_Ram.ico")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.MinimumSize = New System.Drawing.Size(400, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(674, 536)
        Me.Panel1.TabIndex = 44
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.MinimumSize = New System.Drawing.Size(400, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer1.Panel1MinSize = 100
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.myTabControl)
        Me.SplitContainer1.Panel2MinSize = 200
        Me.SplitContainer1.Size = New System.Drawing.Size(674, 536)
        Me.SplitContainer1.SplitterDistance = 250
        Me.SplitContainer1.SplitterWidth = 10
        Me.SplitContainer1.TabIndex = 38
        Me.SplitContainer1.TabStop = False
        '
        'SerialNoFile
        '
        DataGridViewCellStyle4.Format = "0000.00"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.SerialNoFile.DefaultCellStyle = DataGridViewCellStyle4
        Me.SerialNoFile.Frozen = True
        Me.SerialNoFile.HeaderText = "SerialNo"
        Me.SerialNoFile.Name = "SerialNoFile"
        Me.SerialNoFile.ReadOnly = True
        Me.SerialNoFile.Visible = False
        Me.SerialNoFile.Width = 80
        '
        'ListNo
        '
        Me.ListNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ListNo.DefaultCellStyle = DataGridViewCellStyle33
        Me.ListNo.FillWeight = 30.0!
        Me.ListNo.Frozen = True
        Me.ListNo.HeaderText = ""
        Me.ListNo.MinimumWidth = 30
        Me.ListNo.Name = "ListNo"
        Me.ListNo.ReadOnly = True
        Me.ListNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ListNo.Width = 30
        '
        'FileName
        '
        Me.FileName.FillWeight = 200.0!
        Me.FileName.Frozen = True
        Me.FileName.HeaderText = "名前"
        Me.FileName.MinimumWidth = 20
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Width = 220
        '
        'DateTimeFile
        '
        DataGridViewCellStyle5.Format = "g"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DateTimeFile.DefaultCellStyle = DataGridViewCellStyle5
        Me.DateTimeFile.FillWeight = 160.0!
        Me.DateTimeFile.Frozen = True
        Me.DateTimeFile.HeaderText = "更新日時"
        Me.DateTimeFile.MinimumWidth = 20
        Me.DateTimeFile.Name = "DateTimeFile"
        Me.DateTimeFile.ReadOnly = True
        Me.DateTimeFile.Width = 140
        '
        'Extension
        '
        Me.Extension.Frozen = True
        Me.Extension.HeaderText = "種類"
        Me.Extension.MinimumWidth = 20
        Me.Extension.Name = "Extension"
        Me.Extension.ReadOnly = True
        Me.Extension.Width = 50
        '
        'FileSize
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,# "" KB"""
        DataGridViewCellStyle6.NullValue = Nothing
        Me.FileSize.DefaultCellStyle = DataGridViewCellStyle6
        Me.FileSize.Frozen = True
        Me.FileSize.HeaderText = "サイズ"
        Me.FileSize.MinimumWidth = 20
        Me.FileSize.Name = "FileSize"
        Me.FileSize.ReadOnly = True
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = ""
        Me.Column1.MinimumWidth = 20
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'myFormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.myButton_Exit
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Meiryo UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(600, 480)
        Me.Name = "myFormMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "FileSortDE"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.myTabControl.ResumeLayout(False)
        Me.myTabPage_File.ResumeLayout(False)
        CType(Me.myDataGridView_File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.myTabPage_Folder.ResumeLayout(False)
        CType(Me.myDataGridView_Folder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox_Language.ResumeLayout(False)
        Me.GroupBox_Language.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
