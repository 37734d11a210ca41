<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myFormOption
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myFormOption))
    Me.Label_Default_Open_Folder = New System.Windows.Forms.Label()
    Me.Button_Cancel = New System.Windows.Forms.Button()
    Me.myTextBox_DefaultFolder = New System.Windows.Forms.TextBox()
    Me.Label_Position = New System.Windows.Forms.Label()
    Me.myLabelStartX = New System.Windows.Forms.Label()
    Me.myLabelStartY = New System.Windows.Forms.Label()
    Me.myButton_FolderSelect = New System.Windows.Forms.Button()
    Me.myLabelStartY2 = New System.Windows.Forms.Label()
    Me.myLabelStartX2 = New System.Windows.Forms.Label()
    Me.Label_Size = New System.Windows.Forms.Label()
    Me.CheckBox_LastOpenFolder = New System.Windows.Forms.CheckBox()
    Me.CheckBox_SizeMaximize = New System.Windows.Forms.CheckBox()
    Me.Label_TreeWidth = New System.Windows.Forms.Label()
    Me.NumericUpDown_PositionX = New System.Windows.Forms.NumericUpDown()
    Me.NumericUpDown_PositionY = New System.Windows.Forms.NumericUpDown()
    Me.NumericUpDown_SizeX = New System.Windows.Forms.NumericUpDown()
    Me.NumericUpDown_SizeY = New System.Windows.Forms.NumericUpDown()
    Me.NumericUpDown_TreeViewWidth = New System.Windows.Forms.NumericUpDown()
    Me.Label_Font = New System.Windows.Forms.Label()
    Me.Label_Language = New System.Windows.Forms.Label()
    Me.Label_Note = New System.Windows.Forms.Label()
    Me.RadioButton_Jpn = New System.Windows.Forms.RadioButton()
    Me.RadioButton_Eng = New System.Windows.Forms.RadioButton()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.TextBox_Section3 = New System.Windows.Forms.TextBox()
    Me.TextBox_Section1 = New System.Windows.Forms.TextBox()
    Me.TextBox_Section2 = New System.Windows.Forms.TextBox()
    Me.CheckBox_HiddenFilesFoldersRecognize = New System.Windows.Forms.CheckBox()
    Me.Button_Reset = New System.Windows.Forms.Button()
    Me.Label_FontType = New System.Windows.Forms.Label()
    Me.NumericUpDown_TreeViewFontSize = New System.Windows.Forms.NumericUpDown()
    Me.Button_Ok = New System.Windows.Forms.Button()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    CType(Me.NumericUpDown_PositionX, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown_PositionY, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown_SizeX, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown_SizeY, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown_TreeViewWidth, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    CType(Me.NumericUpDown_TreeViewFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label_Default_Open_Folder
    '
    Me.Label_Default_Open_Folder.AutoSize = True
    Me.Label_Default_Open_Folder.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_Default_Open_Folder.Location = New System.Drawing.Point(8, 23)
    Me.Label_Default_Open_Folder.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Label_Default_Open_Folder.Name = "Label_Default_Open_Folder"
    Me.Label_Default_Open_Folder.Size = New System.Drawing.Size(105, 24)
    Me.Label_Default_Open_Folder.TabIndex = 0
    Me.Label_Default_Open_Folder.Text = "Open Folder"
    Me.Label_Default_Open_Folder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Button_Cancel
    '
    Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Button_Cancel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button_Cancel.Location = New System.Drawing.Point(336, 361)
    Me.Button_Cancel.Margin = New System.Windows.Forms.Padding(4, 7, 4, 7)
    Me.Button_Cancel.Name = "Button_Cancel"
    Me.Button_Cancel.Size = New System.Drawing.Size(100, 35)
    Me.Button_Cancel.TabIndex = 14
    Me.Button_Cancel.Text = "Cancel"
    Me.Button_Cancel.UseVisualStyleBackColor = True
    '
    'myTextBox_DefaultFolder
    '
    Me.myTextBox_DefaultFolder.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.myTextBox_DefaultFolder.Location = New System.Drawing.Point(129, 6)
    Me.myTextBox_DefaultFolder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.myTextBox_DefaultFolder.Multiline = True
    Me.myTextBox_DefaultFolder.Name = "myTextBox_DefaultFolder"
    Me.myTextBox_DefaultFolder.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.myTextBox_DefaultFolder.Size = New System.Drawing.Size(243, 58)
    Me.myTextBox_DefaultFolder.TabIndex = 0
    '
    'Label_Position
    '
    Me.Label_Position.AutoSize = True
    Me.Label_Position.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_Position.Location = New System.Drawing.Point(8, 165)
    Me.Label_Position.Name = "Label_Position"
    Me.Label_Position.Size = New System.Drawing.Size(72, 24)
    Me.Label_Position.TabIndex = 0
    Me.Label_Position.Text = "Position"
    Me.Label_Position.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'myLabelStartX
    '
    Me.myLabelStartX.AutoSize = True
    Me.myLabelStartX.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.myLabelStartX.Location = New System.Drawing.Point(112, 166)
    Me.myLabelStartX.Name = "myLabelStartX"
    Me.myLabelStartX.Size = New System.Drawing.Size(18, 23)
    Me.myLabelStartX.TabIndex = 0
    Me.myLabelStartX.Text = "x"
    Me.myLabelStartX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'myLabelStartY
    '
    Me.myLabelStartY.AutoSize = True
    Me.myLabelStartY.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.myLabelStartY.Location = New System.Drawing.Point(205, 166)
    Me.myLabelStartY.Name = "myLabelStartY"
    Me.myLabelStartY.Size = New System.Drawing.Size(18, 23)
    Me.myLabelStartY.TabIndex = 0
    Me.myLabelStartY.Text = "y"
    Me.myLabelStartY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'myButton_FolderSelect
    '
    Me.myButton_FolderSelect.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.myButton_FolderSelect.Location = New System.Drawing.Point(376, 6)
    Me.myButton_FolderSelect.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.myButton_FolderSelect.Name = "myButton_FolderSelect"
    Me.myButton_FolderSelect.Size = New System.Drawing.Size(60, 58)
    Me.myButton_FolderSelect.TabIndex = 1
    Me.myButton_FolderSelect.Text = "Open"
    Me.myButton_FolderSelect.UseVisualStyleBackColor = True
    '
    'myLabelStartY2
    '
    Me.myLabelStartY2.AutoSize = True
    Me.myLabelStartY2.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.myLabelStartY2.Location = New System.Drawing.Point(205, 199)
    Me.myLabelStartY2.Name = "myLabelStartY2"
    Me.myLabelStartY2.Size = New System.Drawing.Size(18, 23)
    Me.myLabelStartY2.TabIndex = 18
    Me.myLabelStartY2.Text = "y"
    Me.myLabelStartY2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'myLabelStartX2
    '
    Me.myLabelStartX2.AutoSize = True
    Me.myLabelStartX2.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.myLabelStartX2.Location = New System.Drawing.Point(112, 199)
    Me.myLabelStartX2.Name = "myLabelStartX2"
    Me.myLabelStartX2.Size = New System.Drawing.Size(18, 23)
    Me.myLabelStartX2.TabIndex = 19
    Me.myLabelStartX2.Text = "x"
    Me.myLabelStartX2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label_Size
    '
    Me.Label_Size.AutoSize = True
    Me.Label_Size.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_Size.Location = New System.Drawing.Point(8, 198)
    Me.Label_Size.Name = "Label_Size"
    Me.Label_Size.Size = New System.Drawing.Size(41, 24)
    Me.Label_Size.TabIndex = 20
    Me.Label_Size.Text = "Size"
    Me.Label_Size.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CheckBox_LastOpenFolder
    '
    Me.CheckBox_LastOpenFolder.AutoSize = True
    Me.CheckBox_LastOpenFolder.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.CheckBox_LastOpenFolder.Location = New System.Drawing.Point(129, 65)
    Me.CheckBox_LastOpenFolder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.CheckBox_LastOpenFolder.Name = "CheckBox_LastOpenFolder"
    Me.CheckBox_LastOpenFolder.Size = New System.Drawing.Size(209, 27)
    Me.CheckBox_LastOpenFolder.TabIndex = 2
    Me.CheckBox_LastOpenFolder.Text = "Open the previous folder"
    Me.CheckBox_LastOpenFolder.UseVisualStyleBackColor = True
    '
    'CheckBox_SizeMaximize
    '
    Me.CheckBox_SizeMaximize.AutoSize = True
    Me.CheckBox_SizeMaximize.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.CheckBox_SizeMaximize.Location = New System.Drawing.Point(290, 198)
    Me.CheckBox_SizeMaximize.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.CheckBox_SizeMaximize.Name = "CheckBox_SizeMaximize"
    Me.CheckBox_SizeMaximize.Size = New System.Drawing.Size(97, 27)
    Me.CheckBox_SizeMaximize.TabIndex = 8
    Me.CheckBox_SizeMaximize.Text = "Maximize"
    Me.CheckBox_SizeMaximize.UseVisualStyleBackColor = True
    '
    'Label_TreeWidth
    '
    Me.Label_TreeWidth.AutoSize = True
    Me.Label_TreeWidth.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_TreeWidth.Location = New System.Drawing.Point(8, 285)
    Me.Label_TreeWidth.Name = "Label_TreeWidth"
    Me.Label_TreeWidth.Size = New System.Drawing.Size(126, 23)
    Me.Label_TreeWidth.TabIndex = 27
    Me.Label_TreeWidth.Text = "TreeView Width"
    Me.Label_TreeWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'NumericUpDown_PositionX
    '
    Me.NumericUpDown_PositionX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown_PositionX.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.NumericUpDown_PositionX.Location = New System.Drawing.Point(129, 163)
    Me.NumericUpDown_PositionX.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NumericUpDown_PositionX.Name = "NumericUpDown_PositionX"
    Me.NumericUpDown_PositionX.Size = New System.Drawing.Size(65, 31)
    Me.NumericUpDown_PositionX.TabIndex = 4
    Me.NumericUpDown_PositionX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'NumericUpDown_PositionY
    '
    Me.NumericUpDown_PositionY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown_PositionY.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.NumericUpDown_PositionY.Location = New System.Drawing.Point(222, 163)
    Me.NumericUpDown_PositionY.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NumericUpDown_PositionY.Name = "NumericUpDown_PositionY"
    Me.NumericUpDown_PositionY.Size = New System.Drawing.Size(52, 31)
    Me.NumericUpDown_PositionY.TabIndex = 5
    Me.NumericUpDown_PositionY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'NumericUpDown_SizeX
    '
    Me.NumericUpDown_SizeX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown_SizeX.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.NumericUpDown_SizeX.Location = New System.Drawing.Point(129, 196)
    Me.NumericUpDown_SizeX.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NumericUpDown_SizeX.Name = "NumericUpDown_SizeX"
    Me.NumericUpDown_SizeX.Size = New System.Drawing.Size(65, 31)
    Me.NumericUpDown_SizeX.TabIndex = 6
    Me.NumericUpDown_SizeX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'NumericUpDown_SizeY
    '
    Me.NumericUpDown_SizeY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown_SizeY.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.NumericUpDown_SizeY.Location = New System.Drawing.Point(222, 196)
    Me.NumericUpDown_SizeY.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NumericUpDown_SizeY.Name = "NumericUpDown_SizeY"
    Me.NumericUpDown_SizeY.Size = New System.Drawing.Size(52, 31)
    Me.NumericUpDown_SizeY.TabIndex = 7
    Me.NumericUpDown_SizeY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'NumericUpDown_TreeViewWidth
    '
    Me.NumericUpDown_TreeViewWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown_TreeViewWidth.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.NumericUpDown_TreeViewWidth.Location = New System.Drawing.Point(129, 280)
    Me.NumericUpDown_TreeViewWidth.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NumericUpDown_TreeViewWidth.Name = "NumericUpDown_TreeViewWidth"
    Me.NumericUpDown_TreeViewWidth.Size = New System.Drawing.Size(65, 31)
    Me.NumericUpDown_TreeViewWidth.TabIndex = 10
    Me.NumericUpDown_TreeViewWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label_Font
    '
    Me.Label_Font.AutoSize = True
    Me.Label_Font.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_Font.Location = New System.Drawing.Point(8, 246)
    Me.Label_Font.Name = "Label_Font"
    Me.Label_Font.Size = New System.Drawing.Size(45, 24)
    Me.Label_Font.TabIndex = 27
    Me.Label_Font.Text = "Font"
    Me.Label_Font.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label_Language
    '
    Me.Label_Language.AutoSize = True
    Me.Label_Language.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_Language.Location = New System.Drawing.Point(8, 325)
    Me.Label_Language.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label_Language.Name = "Label_Language"
    Me.Label_Language.Size = New System.Drawing.Size(81, 23)
    Me.Label_Language.TabIndex = 34
    Me.Label_Language.Text = "Language"
    Me.Label_Language.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label_Note
    '
    Me.Label_Note.AutoSize = True
    Me.Label_Note.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_Note.ForeColor = System.Drawing.Color.RoyalBlue
    Me.Label_Note.Location = New System.Drawing.Point(126, 109)
    Me.Label_Note.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label_Note.Name = "Label_Note"
    Me.Label_Note.Size = New System.Drawing.Size(284, 46)
    Me.Label_Note.TabIndex = 36
    Me.Label_Note.Text = "*It becomes effective after rebooting" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   the software."
    Me.Label_Note.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'RadioButton_Jpn
    '
    Me.RadioButton_Jpn.AutoSize = True
    Me.RadioButton_Jpn.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.RadioButton_Jpn.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.RadioButton_Jpn.Location = New System.Drawing.Point(2, 2)
    Me.RadioButton_Jpn.Margin = New System.Windows.Forms.Padding(2)
    Me.RadioButton_Jpn.Name = "RadioButton_Jpn"
    Me.RadioButton_Jpn.Size = New System.Drawing.Size(79, 28)
    Me.RadioButton_Jpn.TabIndex = 0
    Me.RadioButton_Jpn.Text = "日本語"
    Me.RadioButton_Jpn.UseVisualStyleBackColor = True
    '
    'RadioButton_Eng
    '
    Me.RadioButton_Eng.AutoSize = True
    Me.RadioButton_Eng.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.RadioButton_Eng.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.RadioButton_Eng.Location = New System.Drawing.Point(78, 2)
    Me.RadioButton_Eng.Margin = New System.Windows.Forms.Padding(2)
    Me.RadioButton_Eng.Name = "RadioButton_Eng"
    Me.RadioButton_Eng.Size = New System.Drawing.Size(85, 28)
    Me.RadioButton_Eng.TabIndex = 0
    Me.RadioButton_Eng.Text = "English"
    Me.RadioButton_Eng.UseVisualStyleBackColor = True
    '
    'Panel1
    '
    Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.Panel1.Controls.Add(Me.RadioButton_Eng)
    Me.Panel1.Controls.Add(Me.RadioButton_Jpn)
    Me.Panel1.Location = New System.Drawing.Point(120, 321)
    Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(182, 31)
    Me.Panel1.TabIndex = 11
    Me.Panel1.TabStop = True
    '
    'TextBox_Section3
    '
    Me.TextBox_Section3.BackColor = System.Drawing.Color.Silver
    Me.TextBox_Section3.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TextBox_Section3.Location = New System.Drawing.Point(8, 315)
    Me.TextBox_Section3.Margin = New System.Windows.Forms.Padding(2)
    Me.TextBox_Section3.Multiline = True
    Me.TextBox_Section3.Name = "TextBox_Section3"
    Me.TextBox_Section3.Size = New System.Drawing.Size(430, 1)
    Me.TextBox_Section3.TabIndex = 43
    Me.TextBox_Section3.TabStop = False
    '
    'TextBox_Section1
    '
    Me.TextBox_Section1.BackColor = System.Drawing.Color.Silver
    Me.TextBox_Section1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TextBox_Section1.Location = New System.Drawing.Point(8, 155)
    Me.TextBox_Section1.Margin = New System.Windows.Forms.Padding(2)
    Me.TextBox_Section1.Multiline = True
    Me.TextBox_Section1.Name = "TextBox_Section1"
    Me.TextBox_Section1.Size = New System.Drawing.Size(430, 1)
    Me.TextBox_Section1.TabIndex = 14
    Me.TextBox_Section1.TabStop = False
    '
    'TextBox_Section2
    '
    Me.TextBox_Section2.BackColor = System.Drawing.Color.Silver
    Me.TextBox_Section2.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TextBox_Section2.Location = New System.Drawing.Point(8, 235)
    Me.TextBox_Section2.Margin = New System.Windows.Forms.Padding(2)
    Me.TextBox_Section2.Multiline = True
    Me.TextBox_Section2.Name = "TextBox_Section2"
    Me.TextBox_Section2.Size = New System.Drawing.Size(430, 1)
    Me.TextBox_Section2.TabIndex = 46
    Me.TextBox_Section2.TabStop = False
    '
    'CheckBox_HiddenFilesFoldersRecognize
    '
    Me.CheckBox_HiddenFilesFoldersRecognize.AutoSize = True
    Me.CheckBox_HiddenFilesFoldersRecognize.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.CheckBox_HiddenFilesFoldersRecognize.Location = New System.Drawing.Point(129, 86)
    Me.CheckBox_HiddenFilesFoldersRecognize.Margin = New System.Windows.Forms.Padding(2)
    Me.CheckBox_HiddenFilesFoldersRecognize.Name = "CheckBox_HiddenFilesFoldersRecognize"
    Me.CheckBox_HiddenFilesFoldersRecognize.Size = New System.Drawing.Size(251, 27)
    Me.CheckBox_HiddenFilesFoldersRecognize.TabIndex = 3
    Me.CheckBox_HiddenFilesFoldersRecognize.Text = "Hidden FilesFolders Recognize"
    Me.CheckBox_HiddenFilesFoldersRecognize.UseVisualStyleBackColor = True
    '
    'Button_Reset
    '
    Me.Button_Reset.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button_Reset.Location = New System.Drawing.Point(12, 361)
    Me.Button_Reset.Margin = New System.Windows.Forms.Padding(2)
    Me.Button_Reset.Name = "Button_Reset"
    Me.Button_Reset.Size = New System.Drawing.Size(100, 35)
    Me.Button_Reset.TabIndex = 12
    Me.Button_Reset.Text = "Reset"
    Me.Button_Reset.UseVisualStyleBackColor = True
    '
    'Label_FontType
    '
    Me.Label_FontType.AutoEllipsis = True
    Me.Label_FontType.BackColor = System.Drawing.Color.White
    Me.Label_FontType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Label_FontType.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label_FontType.Location = New System.Drawing.Point(206, 244)
    Me.Label_FontType.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label_FontType.Name = "Label_FontType"
    Me.Label_FontType.Size = New System.Drawing.Size(230, 31)
    Me.Label_FontType.TabIndex = 10
    Me.Label_FontType.Text = "Type"
    Me.Label_FontType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'NumericUpDown_TreeViewFontSize
    '
    Me.NumericUpDown_TreeViewFontSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown_TreeViewFontSize.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.NumericUpDown_TreeViewFontSize.Location = New System.Drawing.Point(129, 244)
    Me.NumericUpDown_TreeViewFontSize.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.NumericUpDown_TreeViewFontSize.Name = "NumericUpDown_TreeViewFontSize"
    Me.NumericUpDown_TreeViewFontSize.Size = New System.Drawing.Size(65, 31)
    Me.NumericUpDown_TreeViewFontSize.TabIndex = 9
    Me.NumericUpDown_TreeViewFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Button_Ok
    '
    Me.Button_Ok.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Button_Ok.Location = New System.Drawing.Point(230, 361)
    Me.Button_Ok.Margin = New System.Windows.Forms.Padding(2)
    Me.Button_Ok.Name = "Button_Ok"
    Me.Button_Ok.Size = New System.Drawing.Size(100, 35)
    Me.Button_Ok.TabIndex = 13
    Me.Button_Ok.Text = "OK"
    Me.Button_Ok.UseVisualStyleBackColor = True
    '
    'TextBox1
    '
    Me.TextBox1.BackColor = System.Drawing.Color.Silver
    Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TextBox1.Location = New System.Drawing.Point(8, 354)
    Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
    Me.TextBox1.Multiline = True
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(430, 1)
    Me.TextBox1.TabIndex = 56
    Me.TextBox1.TabStop = False
    '
    'myFormOption
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 23.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.Button_Cancel
    Me.ClientSize = New System.Drawing.Size(444, 401)
    Me.Controls.Add(Me.TextBox1)
    Me.Controls.Add(Me.Button_Ok)
    Me.Controls.Add(Me.Label_FontType)
    Me.Controls.Add(Me.Button_Reset)
    Me.Controls.Add(Me.CheckBox_HiddenFilesFoldersRecognize)
    Me.Controls.Add(Me.TextBox_Section2)
    Me.Controls.Add(Me.TextBox_Section1)
    Me.Controls.Add(Me.TextBox_Section3)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.Label_Note)
    Me.Controls.Add(Me.Label_Language)
    Me.Controls.Add(Me.NumericUpDown_TreeViewWidth)
    Me.Controls.Add(Me.NumericUpDown_SizeY)
    Me.Controls.Add(Me.NumericUpDown_SizeX)
    Me.Controls.Add(Me.NumericUpDown_PositionY)
    Me.Controls.Add(Me.NumericUpDown_TreeViewFontSize)
    Me.Controls.Add(Me.NumericUpDown_PositionX)
    Me.Controls.Add(Me.Label_Font)
    Me.Controls.Add(Me.Label_TreeWidth)
    Me.Controls.Add(Me.CheckBox_SizeMaximize)
    Me.Controls.Add(Me.CheckBox_LastOpenFolder)
    Me.Controls.Add(Me.myLabelStartY2)
    Me.Controls.Add(Me.myLabelStartX2)
    Me.Controls.Add(Me.Label_Size)
    Me.Controls.Add(Me.myButton_FolderSelect)
    Me.Controls.Add(Me.myLabelStartY)
    Me.Controls.Add(Me.myLabelStartX)
    Me.Controls.Add(Me.Label_Position)
    Me.Controls.Add(Me.Button_Cancel)
    Me.Controls.Add(Me.Label_Default_Open_Folder)
    Me.Controls.Add(Me.myTextBox_DefaultFolder)
    Me.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4, 7, 4, 7)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "myFormOption"
    Me.ShowInTaskbar = False
    Me.Text = "Option"
    CType(Me.NumericUpDown_PositionX, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown_PositionY, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown_SizeX, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown_SizeY, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown_TreeViewWidth, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    CType(Me.NumericUpDown_TreeViewFontSize, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label_Default_Open_Folder As System.Windows.Forms.Label
  Friend WithEvents Button_Cancel As System.Windows.Forms.Button
  Friend WithEvents myTextBox_DefaultFolder As System.Windows.Forms.TextBox
  Friend WithEvents Label_Position As System.Windows.Forms.Label
  Friend WithEvents myLabelStartX As System.Windows.Forms.Label
  Friend WithEvents myLabelStartY As System.Windows.Forms.Label
  Friend WithEvents myButton_FolderSelect As System.Windows.Forms.Button
  Friend WithEvents myLabelStartY2 As System.Windows.Forms.Label
  Friend WithEvents myLabelStartX2 As System.Windows.Forms.Label
  Friend WithEvents Label_Size As System.Windows.Forms.Label
  Friend WithEvents CheckBox_LastOpenFolder As System.Windows.Forms.CheckBox
  Friend WithEvents CheckBox_SizeMaximize As System.Windows.Forms.CheckBox
  Friend WithEvents Label_TreeWidth As System.Windows.Forms.Label
  Friend WithEvents NumericUpDown_PositionX As System.Windows.Forms.NumericUpDown
  Friend WithEvents NumericUpDown_PositionY As System.Windows.Forms.NumericUpDown
  Friend WithEvents NumericUpDown_SizeX As System.Windows.Forms.NumericUpDown
  Friend WithEvents NumericUpDown_SizeY As System.Windows.Forms.NumericUpDown
  Friend WithEvents NumericUpDown_TreeViewWidth As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label_Font As System.Windows.Forms.Label
  Friend WithEvents Label_Language As System.Windows.Forms.Label
  Friend WithEvents Label_Note As System.Windows.Forms.Label
  Friend WithEvents RadioButton_Jpn As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton_Eng As System.Windows.Forms.RadioButton
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents TextBox_Section3 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox_Section1 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox_Section2 As System.Windows.Forms.TextBox
  Friend WithEvents CheckBox_HiddenFilesFoldersRecognize As System.Windows.Forms.CheckBox
  Friend WithEvents Button_Reset As System.Windows.Forms.Button
  Friend WithEvents Label_FontType As System.Windows.Forms.Label
  Friend WithEvents NumericUpDown_TreeViewFontSize As System.Windows.Forms.NumericUpDown
  Friend WithEvents Button_Ok As System.Windows.Forms.Button
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
