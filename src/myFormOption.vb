' Shows an options dialog that loads the program's settings from an XML file beside the
' executable, lets the user edit them, and writes them back on confirmation. The settings live in
' the Option_field record myOptionItem. Load fills it with defaults, overlays what the file holds,
' snapshots it into myOptionItem_copy, then pushes it into the controls and applies the language
' and font. When Ok is pressed, the edits flow back through myFormOption_Get, and the file is
' written only if the record differs from the snapshot and the user agrees. The reader helpers
' reopen and scan the file once per element, and raise NodeReadException on unusable values so the
' loader stops at the first bad one.
Option Explicit On
Option Infer Off
Imports System.Xml '.xmlファイルを読み込みする為
Imports System.Text '.xmlファイルに書き込みする為
Imports System.IO

Public Class myFormOption
  ''' <summary>
  ''' Bare file name; every read and write joins it to My.Application.Info.DirectoryPath, so the
  ''' settings file sits in the executable's folder.
  ''' </summary>
  Private mySettingFile As String = "FileSortDE_Setting.xml"
  Private myMessageTemp As String = "" '保存処理で用いる一時メッセージ

  ''' <summary>
  ''' Lower and upper font size bounds, applied both to NumericUpDown_TreeViewFontSize in
  ''' mySetting_FormInit and to the FontDialog in myFontGet.
  ''' </summary>
  Private TreeViewFontSize_Minimum As Integer = 8
  Private TreeViewFontSize_Maximum As Integer = 24
  ''' <summary>
  ''' Holds every setting as one value-type record. Each field is written and read as an XML element
  ''' with exactly the field's name, so a new or renamed field must change myXmlWriteSetting,
  ''' mySettingGet, mySettingRefuge and myFormChangeCheck together.
  ''' </summary>
  Structure Option_field
    '入力項目
    Dim Default_Open_Folder As String '最初に開くフォルダ
    Dim Last_Open_Folder As String '直近のオープンフォルダ
    Dim Last_Open_Folder_Switch As Boolean '直近のオープンフォルダを使用するかのスイッチ
    Dim Hidden_FilesFolders_Recognize As Boolean
    Dim Default_Position_x As Integer
    Dim Default_Position_y As Integer
    Dim Default_Size_x As Integer
    Dim Default_Size_y As Integer
    Dim Default_Size_Full As Boolean
    Dim Font_Type As String
    Dim Font_Style As String
    Dim Font_Size As Integer
    Dim TreeView_width As Integer
    Dim LanguageNo As Integer
  End Structure
  ''' <summary>
  ''' Working settings: filled at load, edited through the form, and written to the file.
  ''' </summary>
  Public myOptionItem As Option_field
  ''' <summary>
  ''' Snapshot taken right after loading, which myFormChangeCheck compares against. Reset does not
  ''' touch it, so defaults restored by Reset still count as a change.
  ''' </summary>
  Public myOptionItem_copy As Option_field
  ''' <summary>
  ''' Derived from Font_Style in myFormOption_Set and used by myFontSet, myLanguageSet and
  ''' myFontGet, so it only matches Font_Style after Set has run.
  ''' </summary>
  Public myFontStyle As FontStyle

  Private Sub myFormOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' The form must have an owner, since its position comes from Owner. It opens 30 pixels right
    ' of and below the owner, then is pulled back if its far edge passes the screen size. Example:
    ' on a 1920 pixel wide screen, a 600 wide form at Left 1500 would end at 2100, so Left becomes
    ' 1320.
    Dim displayX As Integer = Screen.FromControl(Me.Owner).Bounds.Width '表示されているスクリーンのWidth
    Dim displayY As Integer = Screen.FromControl(Me.Owner).Bounds.Height '表示されているスクリーンのHeight
    Me.Left = Owner.Left + 30 'left位置調整
    Me.Top = Owner.Top + 30  'top位置調整
    Me.StartPosition = FormStartPosition.Manual
    If Me.Left + Me.Width > displayX Then Me.Left = displayX - Me.Width '起動位置X　が起動スクリーンの範囲外になった場合の処置
    If Me.Top + Me.Height > displayY Then Me.Top = displayY - Me.Height '起動位置Y　が起動スクリーンの範囲外になった場合の処置

    ' Order matters. Ranges come before values, since assigning a NumericUpDown.Value outside
    ' Minimum..Maximum throws. Defaults come before the file read, so fields the file lacks keep
    ' defaults. The snapshot comes after the read, so it matches what was loaded. Controls come
    ' before language, because myLanguageSet reads the radio buttons that myFormOption_Set checks.
    mySetting_FormInit()
    mySetting_defaultSet()
    mySettingGet()
    mySettingRefuge()
    myFormOption_Set()
    myLanguageSet()
    myFontSet()
    myButton_ONOFF()
    'コントロールされるイベントの発生後、コントロールのフォーカスを強制的にキャンセルボタンにする
    Me.ActiveControl = Button_Cancel
  End Sub

  ''' <summary>
  ''' Sets the ranges of the numeric controls from the owner's screen size, and must run before any
  ''' Value is assigned. On a 1920 by 1080 screen, position X runs 0..1320, Y 0..680, width
  ''' 600..1920 and height 400..1080, so a window at the largest position with the smallest size
  ''' still ends at the screen edge.
  ''' </summary>
  Private Sub mySetting_FormInit()
    Dim displayX As Integer = Screen.FromControl(Me.Owner).Bounds.Width '表示されているスクリーンのWidth
    Dim displayY As Integer = Screen.FromControl(Me.Owner).Bounds.Height '表示されているスクリーンのHeight

    NumericUpDown_PositionX.Minimum = 0
    NumericUpDown_PositionX.Maximum = displayX - 600
    NumericUpDown_PositionY.Minimum = 0
    NumericUpDown_PositionY.Maximum = displayY - 400
    NumericUpDown_SizeX.Minimum = 600
    NumericUpDown_SizeX.Maximum = displayX
    NumericUpDown_SizeY.Minimum = 400
    NumericUpDown_SizeY.Maximum = displayY
    ' The same bounds as the font dialog's, so a size picked there always fits this control.
    NumericUpDown_TreeViewFontSize.Minimum = TreeViewFontSize_Minimum
    NumericUpDown_TreeViewFontSize.Maximum = TreeViewFontSize_Maximum
    ' Tree view width is limited to 100..400 whatever the screen size.
    NumericUpDown_TreeViewWidth.Minimum = 100
    NumericUpDown_TreeViewWidth.Maximum = 400
  End Sub

  ''' <summary>
  ''' Fills myOptionItem with built-in defaults. It touches neither the snapshot nor the controls,
  ''' so callers must push the record to the form themselves, as myFormOption_Reset does.
  ''' </summary>
  Public Sub mySetting_defaultSet()
    '入力項目
    myOptionItem.Default_Open_Folder = "" '最初に開くフォルダ
    myOptionItem.Last_Open_Folder = "" '直近のオープンフォルダ
    myOptionItem.Last_Open_Folder_Switch = False '直近のオープンフォルダを使用するフラグ
    myOptionItem.Hidden_FilesFolders_Recognize = False
    myOptionItem.Default_Position_x = 200
    myOptionItem.Default_Position_y = 100
    myOptionItem.Default_Size_x = 1000
    myOptionItem.Default_Size_y = 600
    myOptionItem.Default_Size_Full = False
    myOptionItem.Font_Type = "Meiryo UI"
    myOptionItem.Font_Style = "Regular"
    myOptionItem.Font_Size = 10
    myOptionItem.TreeView_width = 250
    myOptionItem.LanguageNo = 0  '0で日本語
  End Sub

  Public Sub mySettingGet()
    ' With no file yet, the current record (the defaults when called from Load) is written out to
    ' create it, and nothing is read.
    If File.Exists(My.Application.Info.DirectoryPath & "\" & mySettingFile) = False Then
      myXmlWriteSetting()
      Exit Sub
    End If

    '入力項目
    Try
      ' Fields are read in this order, and the Boolean and Integer readers throw on a missing or
      ' malformed value. The first failure ends the reads, so earlier fields keep file values and
      ' later ones keep whatever myOptionItem held before. Both catches swallow the exception, so
      ' a damaged file does not stop the form from opening.
      myOptionItem.Default_Open_Folder = myXmlReadString("Default_Open_Folder")
      myOptionItem.Last_Open_Folder = myXmlReadString("Last_Open_Folder")
      myOptionItem.Last_Open_Folder_Switch = myXmlReadBoolean("Last_Open_Folder_Switch")
      myOptionItem.Hidden_FilesFolders_Recognize = myXmlReadBoolean("Hidden_FilesFolders_Recognize")
      myOptionItem.Default_Position_x = myXmlReadInteger("Default_Position_x")
      myOptionItem.Default_Position_y = myXmlReadInteger("Default_Position_y")
      myOptionItem.Default_Size_x = myXmlReadInteger("Default_Size_x")
      myOptionItem.Default_Size_y = myXmlReadInteger("Default_Size_y")
      myOptionItem.Default_Size_Full = myXmlReadBoolean("Default_Size_Full")
      myOptionItem.Font_Type = myXmlReadString("Font_Type")
      myOptionItem.Font_Style = myXmlReadString("Font_Style")
      myOptionItem.Font_Size = myXmlReadInteger("Font_Size")
      myOptionItem.TreeView_width = myXmlReadInteger("TreeView_width")
      myOptionItem.LanguageNo = myXmlReadInteger("LanguageNo") '0で日本語
    Catch ex As NodeReadException
    Catch ex As Exception

    End Try
  End Sub



  ''' <summary>
  ''' Copies each of the fourteen fields into myOptionItem_copy. A field missing here and in
  ''' myFormChangeCheck would never be detected as changed.
  ''' </summary>
  Private Sub mySettingRefuge()
    myOptionItem_copy.Default_Open_Folder = myOptionItem.Default_Open_Folder
    myOptionItem_copy.Last_Open_Folder = myOptionItem.Last_Open_Folder
    myOptionItem_copy.Last_Open_Folder_Switch = myOptionItem.Last_Open_Folder_Switch
    myOptionItem_copy.Hidden_FilesFolders_Recognize = myOptionItem.Hidden_FilesFolders_Recognize
    myOptionItem_copy.Default_Position_x = myOptionItem.Default_Position_x
    myOptionItem_copy.Default_Position_y = myOptionItem.Default_Position_y
    myOptionItem_copy.Default_Size_x = myOptionItem.Default_Size_x
    myOptionItem_copy.Default_Size_y = myOptionItem.Default_Size_y
    myOptionItem_copy.Default_Size_Full = myOptionItem.Default_Size_Full
    myOptionItem_copy.Font_Type = myOptionItem.Font_Type
    myOptionItem_copy.Font_Style = myOptionItem.Font_Style
    myOptionItem_copy.Font_Size = myOptionItem.Font_Size
    myOptionItem_copy.TreeView_width = myOptionItem.TreeView_width
    myOptionItem_copy.LanguageNo = myOptionItem.LanguageNo '0で日本語

  End Sub

  ''' <summary>
  ''' Pushes myOptionItem into the controls. Assigning Checked can raise the check boxes' and radio
  ''' buttons' change events, so myButton_ONOFF and myLanguageSet may run from inside this method.
  ''' </summary>
  Private Sub myFormOption_Set()
    '入力項目
    myTextBox_DefaultFolder.Text = myOptionItem.Default_Open_Folder '最初に開くフォルダ
    If myOptionItem.Last_Open_Folder_Switch = False Then '直近のオープンフォルダ
      CheckBox_LastOpenFolder.Checked = False
    Else
      CheckBox_LastOpenFolder.Checked = True
    End If
    If myOptionItem.Hidden_FilesFolders_Recognize = False Then
      CheckBox_HiddenFilesFoldersRecognize.Checked = False
    Else
      CheckBox_HiddenFilesFoldersRecognize.Checked = True
    End If
    NumericUpDown_PositionX.Value = myOptionItem.Default_Position_x
    NumericUpDown_PositionY.Value = myOptionItem.Default_Position_y
    NumericUpDown_SizeX.Value = myOptionItem.Default_Size_x
    NumericUpDown_SizeY.Value = myOptionItem.Default_Size_y
    If myOptionItem.Default_Size_Full = False Then
      CheckBox_SizeMaximize.Checked = False
    Else
      CheckBox_SizeMaximize.Checked = True
    End If
    ' Maps the stored style string back to FontStyle. The strings match FontStyle.ToString as
    ' written by myFontGet, where Bold combined with Italic prints as "Bold, Italic". Any other
    ' text falls back to Regular.
    If myOptionItem.Font_Style = "Regular" Then
      myFontStyle = FontStyle.Regular
    ElseIf myOptionItem.Font_Style = "Bold" Then
      myFontStyle = FontStyle.Bold
    ElseIf myOptionItem.Font_Style = "Italic" Then
      myFontStyle = FontStyle.Italic
    ElseIf myOptionItem.Font_Style = "Bold, Italic" Then
      myFontStyle = FontStyle.Bold Or FontStyle.Italic
    Else
      myFontStyle = FontStyle.Regular
    End If
    ' The label previews the stored family and style at its own size and shows the family name in
    ' the form language. A LanguageNo other than 0 or 1 leaves the label text unchanged.
    Label_FontType.Font = New Font(myOptionItem.Font_Type, Label_FontType.Font.Size, myFontStyle)
    Select Case myOptionItem.LanguageNo
      Case 0
        Label_FontType.Text = GetJapaneseFontName(Label_FontType.Font.Name) 'フォント種類（日本語）
      Case 1
        Label_FontType.Text = GetEnglishFontName(Label_FontType.Font.Name) 'フォント種類（英語）
    End Select
    ' Font_Size goes only to the numeric control, not to any label. Values read from the file must
    ' lie in the ranges set in mySetting_FormInit for these assignments to succeed.
    NumericUpDown_TreeViewFontSize.Value = myOptionItem.Font_Size 'フォントサイズ
    NumericUpDown_TreeViewWidth.Value = myOptionItem.TreeView_width 'ツリービュー幅
    ' Checking a radio button raises CheckedChanged, which runs myLanguageSet. With LanguageNo not
    ' 0 or 1, neither button is checked here.
    Select Case myOptionItem.LanguageNo
      Case 0
        RadioButton_Jpn.Checked = True
      Case 1
        RadioButton_Eng.Checked = True
    End Select 'オプション言語
  End Sub


  ''' <summary>
  ''' Reads the controls back into myOptionItem. Font_Type and Font_Style are not read here because
  ''' myFontGet sets them directly, and Last_Open_Folder has no control, so it keeps its loaded
  ''' value.
  ''' </summary>
  Private Sub myFormOption_Get()
    '入力項目
    myOptionItem.Default_Open_Folder = myTextBox_DefaultFolder.Text '最初に開くフォルダ
    If CheckBox_LastOpenFolder.Checked = False Then '直近のオープンフォルダ
      myOptionItem.Last_Open_Folder_Switch = False
    Else
      myOptionItem.Last_Open_Folder_Switch = True
    End If
    If CheckBox_HiddenFilesFoldersRecognize.Checked = False Then
      myOptionItem.Hidden_FilesFolders_Recognize = False
    Else
      myOptionItem.Hidden_FilesFolders_Recognize = True
    End If
    ' NumericUpDown.Value is Decimal and is implicitly converted to Integer on assignment.
    myOptionItem.Default_Position_x = NumericUpDown_PositionX.Value
    myOptionItem.Default_Position_y = NumericUpDown_PositionY.Value
    myOptionItem.Default_Size_x = NumericUpDown_SizeX.Value
    myOptionItem.Default_Size_y = NumericUpDown_SizeY.Value
    If CheckBox_SizeMaximize.Checked = False Then
      myOptionItem.Default_Size_Full = False
    Else
      myOptionItem.Default_Size_Full = True
    End If
    myOptionItem.Font_Size = NumericUpDown_TreeViewFontSize.Value 'フォントサイズ
    myOptionItem.TreeView_width = NumericUpDown_TreeViewWidth.Value 'ツリービュー幅
    ' If neither language button is checked, LanguageNo keeps its previous value.
    If RadioButton_Jpn.Checked = True Then '言語
      myOptionItem.LanguageNo = 0 '日本語
    ElseIf RadioButton_Eng.Checked = True Then
      myOptionItem.LanguageNo = 1 '英語
    End If
  End Sub

  ''' <summary>
  ''' Restores defaults to the record and the controls without saving. The snapshot is unchanged, so
  ''' pressing Ok afterwards asks to save whenever the defaults differ from what was loaded.
  ''' </summary>
  Private Sub myFormOption_Reset()
    mySetting_defaultSet()
    myFormOption_Set()
    myLanguageSet()
    myFontSet()

  End Sub


  ''' <summary>
  ''' Returns True when any of the fourteen fields differs from the snapshot, and False only when
  ''' all are equal. The And operator evaluates every comparison rather than stopping at the first
  ''' mismatch.
  ''' </summary>
  Private Function myFormChangeCheck() As Boolean
    Dim myFormChangeCheck_flg As Boolean = False
    '変更内容があればTrue
    If myOptionItem_copy.Default_Open_Folder = myOptionItem.Default_Open_Folder And myOptionItem_copy.Last_Open_Folder = myOptionItem.Last_Open_Folder And myOptionItem_copy.Last_Open_Folder_Switch = myOptionItem.Last_Open_Folder_Switch And myOptionItem_copy.Hidden_FilesFolders_Recognize = myOptionItem.Hidden_FilesFolders_Recognize And myOptionItem_copy.Default_Position_x = myOptionItem.Default_Position_x And myOptionItem_copy.Default_Position_y = myOptionItem.Default_Position_y And myOptionItem_copy.Default_Size_x = myOptionItem.Default_Size_x And myOptionItem_copy.Default_Size_y = myOptionItem.Default_Size_y And myOptionItem_copy.Default_Size_Full = myOptionItem.Default_Size_Full And myOptionItem_copy.Font_Type = myOptionItem.Font_Type And myOptionItem_copy.Font_Style = myOptionItem.Font_Style And myOptionItem_copy.Font_Size = myOptionItem.Font_Size And myOptionItem_copy.TreeView_width = myOptionItem.TreeView_width And myOptionItem_copy.LanguageNo = myOptionItem.LanguageNo Then
      myFormChangeCheck_flg = False
    Else
      myFormChangeCheck_flg = True
    End If
    Return myFormChangeCheck_flg
  End Function


  ''' <summary>
  ''' Opens the settings file afresh and scans every node. When several elements share the name, the
  ''' last one's value wins. A missing element, an unreadable file or malformed XML all give an
  ''' empty string, because the result is assigned only after the scan completes and errors are
  ''' swallowed.
  ''' </summary>
  Private Function myXmlReadElement(myXmlNodeType As String) As String
    Dim myXmlReadElementReturn As String = ""
    Dim myXmlReadElementFlag As Boolean = False
    Dim myXmlFileReadString As String = ""
    Try
      '指定された名前の要素の値を読み込む
      Using myreader As XmlReader = XmlReader.Create(My.Application.Info.DirectoryPath & "\" & mySettingFile)
        While myreader.Read()
          ' LocalName ignores any namespace prefix. ReadString returns the element's text content
          ' and moves the reader past it.
          If myreader.NodeType = XmlNodeType.Element And myreader.LocalName = myXmlNodeType Then
            myXmlFileReadString = myreader.ReadString
            myXmlReadElementFlag = True
          End If
        End While
        myXmlReadElementReturn = myXmlFileReadString
      End Using
    Catch ex As Exception
    End Try
    Return myXmlReadElementReturn
  End Function

  ''' <summary>
  ''' Returns the raw text, which is empty when the element is absent, so string fields read without
  ''' throwing.
  ''' </summary>
  Public Function myXmlReadString(myXmlNodeType As String) As String
    myXmlReadString = myXmlReadElement(myXmlNodeType)
  End Function

  ''' <summary>
  ''' Every failure surfaces as NodeReadException. An empty string from a missing element fails
  ''' IsNumeric, and text that passes IsNumeric but fails CInt, such as a number beyond Integer
  ''' range, is caught and rethrown as the same type. CInt rounds half to even, so "10.5" gives 10
  ''' and "11.5" gives 12.
  ''' </summary>
  Public Function myXmlReadInteger(myXmlNodeType As String) As Integer
    Dim myTempString As String
    Dim myTempInteger As Integer
    Try
      myTempString = myXmlReadElement(myXmlNodeType)
      If IsNumeric(myTempString) = False Then
        Throw New NodeReadException("ノード値の読み込み失敗")
      Else
        myTempInteger = CInt(myTempString)
      End If
    Catch ex As Exception
      Throw New NodeReadException("ノード値の読み込み失敗")
    End Try
    Return myTempInteger
  End Function

  ''' <summary>
  ''' Accepts only the exact strings "True" and "False" that Boolean.ToString writes. Any other
  ''' spelling, such as lower case, or an absent element throws NodeReadException. The value passes
  ''' through an Integer, where True becomes -1, and converts back to True on return.
  ''' </summary>
  Public Function myXmlReadBoolean(myXmlNodeType As String) As Boolean
    Dim myTempString As String
    myTempString = myXmlReadElement(myXmlNodeType)
    Dim myTempIntBoolean As Integer
    If myTempString = "True" Or myTempString = "False" Then
      If myTempString = "True" Then
        myTempIntBoolean = True
      Else
        myTempIntBoolean = False
      End If
    Else
      Throw New NodeReadException("ノード値をブール数に変換できません。")
    End If
    Return myTempIntBoolean
  End Function

  ''' <summary>
  ''' Writes the whole record as a UTF-8, tab-indented document: a root element, one child per field
  ''' in the order mySettingGet reads them, then a closing comment. Booleans and integers go through
  ''' ToString, which yields the forms the readers accept. On a write failure, a message in the
  ''' current language is shown and the exception goes no further, so callers do not learn whether
  ''' the save succeeded.
  ''' </summary>
  Sub myXmlWriteSetting()
    Dim mySaveSettings As New XmlWriterSettings
    mySaveSettings.Encoding = Encoding.UTF8
    mySaveSettings.Indent = True
    mySaveSettings.IndentChars = ControlChars.Tab

    Try
      Using myautowriter As XmlWriter = XmlWriter.Create(My.Application.Info.DirectoryPath & "\" & mySettingFile, mySaveSettings)
        Dim myTempWriter As New StringWriter()
        'ドキュメント宣言を書き込む
        myautowriter.WriteStartDocument()
        myautowriter.WriteStartElement("FileSortDE_Setting")

        myautowriter.WriteElementString("Default_Open_Folder", myOptionItem.Default_Open_Folder)
        myautowriter.WriteElementString("Last_Open_Folder", myOptionItem.Last_Open_Folder)
        myautowriter.WriteElementString("Last_Open_Folder_Switch", myOptionItem.Last_Open_Folder_Switch.ToString)
        myautowriter.WriteElementString("Hidden_FilesFolders_Recognize", myOptionItem.Hidden_FilesFolders_Recognize.ToString)
        myautowriter.WriteElementString("Default_Position_x", myOptionItem.Default_Position_x.ToString)
        myautowriter.WriteElementString("Default_Position_y", myOptionItem.Default_Position_y.ToString)
        myautowriter.WriteElementString("Default_Size_x", myOptionItem.Default_Size_x.ToString)
        myautowriter.WriteElementString("Default_Size_y", myOptionItem.Default_Size_y.ToString)
        myautowriter.WriteElementString("Default_Size_Full", myOptionItem.Default_Size_Full.ToString)
        myautowriter.WriteElementString("Font_Type", myOptionItem.Font_Type)
        myautowriter.WriteElementString("Font_Style", myOptionItem.Font_Style)
        myautowriter.WriteElementString("Font_Size", myOptionItem.Font_Size.ToString)
        myautowriter.WriteElementString("TreeView_width", myOptionItem.TreeView_width.ToString)
        myautowriter.WriteElementString("LanguageNo", myOptionItem.LanguageNo.ToString) '0で日本語

        myautowriter.WriteEndElement()
        'コメントを書き込む
        myautowriter.WriteComment("end of document")
        myautowriter.WriteEndDocument()

      End Using
      Exit Sub
    Catch ex As Exception
      Select Case myOptionItem.LanguageNo
        Case 0
          myMessageTemp = "設定ファイル FileSortDE_Setting.xml へ書き込み出来ません。" & ControlChars.NewLine & "オプション設定を保存せずに終了します。"
        Case 1
          myMessageTemp = "I can not write to the setting file FileSortDE_Setting.xml" & ControlChars.NewLine & "Exit without saving the option settings."
      End Select
      MessageBox.Show(myMessageTemp)
      Exit Sub
    Finally

    End Try
  End Sub

  ''' <summary>
  ''' Opens a FontDialog preset to the current family, size and style and limited to the shared size
  ''' bounds; Cancel leaves the record unchanged. On OK, the family is stored under its English name
  ''' so the file does not depend on the UI language, and the style is stored as FontStyle.ToString.
  ''' The size is converted from Single with half-to-even rounding, so 10.5 becomes 10.
  ''' </summary>
  Private Sub myFontGet()
    Using dialog As New FontDialog()
      ' myFontStyle must already match Font_Style here, which myFormOption_Set ensures during
      ' Load.
      dialog.Font = New Font(myOptionItem.Font_Type, myOptionItem.Font_Size, myFontStyle)
      dialog.AllowScriptChange = False
      dialog.MinSize = TreeViewFontSize_Minimum
      dialog.MaxSize = TreeViewFontSize_Maximum
      dialog.FontMustExist = True
      dialog.AllowVerticalFonts = False
      dialog.ShowColor = False
      dialog.ShowEffects = False
      dialog.FixedPitchOnly = False
      dialog.AllowVectorFonts = True

      If dialog.ShowDialog() = DialogResult.Cancel Then
        Exit Sub
      End If
      myOptionItem.Font_Type = GetEnglishFontName(dialog.Font.Name) 'フォント種類
      myOptionItem.Font_Style = dialog.Font.Style.ToString 'フォントスタイル
      myOptionItem.Font_Size = CType(dialog.Font.Size, Integer)
    End Using
  End Sub

  ''' <summary>
  ''' Applies the stored family and myFontStyle to each control listed, keeping each control's own
  ''' size. Only family and style change; Font_Size is not used here.
  ''' </summary>
  Private Sub myFontSet()
    Label_Default_Open_Folder.AutoSize = False
    NumericUpDown_TreeViewWidth.AutoSize = False
    Label_Default_Open_Folder.Font = New Font(myOptionItem.Font_Type, Label_Default_Open_Folder.Font.Size, myFontStyle)
    Label_Position.Font = New Font(myOptionItem.Font_Type, Label_Position.Font.Size, myFontStyle)
    Label_Size.Font = New Font(myOptionItem.Font_Type, Label_Size.Font.Size, myFontStyle)
    myLabelStartX.Font = New Font(myOptionItem.Font_Type, myLabelStartX.Font.Size, myFontStyle)
    myLabelStartY.Font = New Font(myOptionItem.Font_Type, myLabelStartY.Font.Size, myFontStyle)
    myLabelStartX2.Font = New Font(myOptionItem.Font_Type, myLabelStartX2.Font.Size, myFontStyle)
    myLabelStartY2.Font = New Font(myOptionItem.Font_Type, myLabelStartY2.Font.Size, myFontStyle)
    Label_Font.Font = New Font(myOptionItem.Font_Type, Label_Font.Font.Size, myFontStyle)
    Label_TreeWidth.Font = New Font(myOptionItem.Font_Type, Label_TreeWidth.Font.Size, myFontStyle)
    Label_Language.Font = New Font(myOptionItem.Font_Type, Label_Language.Font.Size, myFontStyle)
    Label_FontType.Font = New Font(myOptionItem.Font_Type, Label_FontType.Font.Size, myFontStyle)
    CheckBox_LastOpenFolder.Font = New Font(myOptionItem.Font_Type, CheckBox_LastOpenFolder.Font.Size, myFontStyle)
    CheckBox_HiddenFilesFoldersRecognize.Font = New Font(myOptionItem.Font_Type, CheckBox_HiddenFilesFoldersRecognize.Font.Size, myFontStyle)
    CheckBox_SizeMaximize.Font = New Font(myOptionItem.Font_Type, CheckBox_SizeMaximize.Font.Size, myFontStyle)
    myTextBox_DefaultFolder.Font = New Font(myOptionItem.Font_Type, myTextBox_DefaultFolder.Font.Size, myFontStyle)
    NumericUpDown_PositionX.Font = New Font(myOptionItem.Font_Type, NumericUpDown_PositionX.Font.Size, myFontStyle)
    NumericUpDown_PositionY.Font = New Font(myOptionItem.Font_Type, NumericUpDown_PositionY.Font.Size, myFontStyle)
    NumericUpDown_SizeX.Font = New Font(myOptionItem.Font_Type, NumericUpDown_SizeX.Font.Size, myFontStyle)
    NumericUpDown_SizeY.Font = New Font(myOptionItem.Font_Type, NumericUpDown_SizeY.Font.Size, myFontStyle)
    NumericUpDown_TreeViewFontSize.Font = New Font(myOptionItem.Font_Type, NumericUpDown_TreeViewFontSize.Font.Size, myFontStyle)
    NumericUpDown_TreeViewWidth.Font = New Font(myOptionItem.Font_Type, NumericUpDown_TreeViewWidth.Font.Size, myFontStyle)
    RadioButton_Jpn.Font = New Font(myOptionItem.Font_Type, RadioButton_Jpn.Font.Size, myFontStyle)
    RadioButton_Eng.Font = New Font(myOptionItem.Font_Type, RadioButton_Eng.Font.Size, myFontStyle)
    myButton_FolderSelect.Font = New Font(myOptionItem.Font_Type, myButton_FolderSelect.Font.Size, myFontStyle)
    Button_Reset.Font = New Font(myOptionItem.Font_Type, Button_Reset.Font.Size, myFontStyle)
    Button_Ok.Font = New Font(myOptionItem.Font_Type, Button_Ok.Font.Size, myFontStyle)
    Button_Cancel.Font = New Font(myOptionItem.Font_Type, Button_Cancel.Font.Size, myFontStyle)
    Label_Default_Open_Folder.AutoSize = False
    NumericUpDown_TreeViewWidth.AutoSize = False

  End Sub

  ''' <summary>
  ''' Finds the installed family whose Name equals the given name and returns its name in the en-US
  ''' culture. If no family matches or the lookup yields nothing, the input comes back unchanged.
  ''' FontFamily.Name follows the current UI culture, so on a Japanese system a localized family
  ''' name becomes its English one.
  ''' </summary>
  Protected Function GetEnglishFontName(ByVal jpnName As String) As String
    'インストール済みフォントのリストを取得
    Dim insFontColl As New System.Drawing.Text.InstalledFontCollection()
    Dim families() As FontFamily = insFontColl.Families
    '英語出力のLCIDを取得
    Dim lcid As Integer = System.Globalization.CultureInfo.GetCultureInfo("en-us").LCID
    Dim engName As String = String.Empty
    For Each ff As FontFamily In families
      If ff.Name = jpnName Then
        engName = ff.GetName(lcid)
        Exit For
      End If
    Next
    If String.IsNullOrEmpty(engName) Then
      'もし取れなかったら元の名前を返す
      engName = jpnName
    End If
    Return engName
  End Function

  ''' <summary>
  ''' Mirror of GetEnglishFontName that returns the ja-JP name, again falling back to the input when
  ''' no installed family has that name.
  ''' </summary>
  Protected Function GetJapaneseFontName(ByVal EngName As String) As String
    'インストール済みフォントのリストを取得
    Dim insFontColl As New System.Drawing.Text.InstalledFontCollection()
    Dim families() As FontFamily = insFontColl.Families
    '日本語出力のLCIDを取得
    Dim lcid As Integer = System.Globalization.CultureInfo.GetCultureInfo("ja-JP").LCID
    Dim jpnName As String = String.Empty
    For Each ff As FontFamily In families
      If ff.Name = EngName Then
        jpnName = ff.GetName(lcid)
        Exit For
      End If
    Next
    If String.IsNullOrEmpty(jpnName) Then
      'もし取れなかったら元の名前を返す
      jpnName = EngName
    End If
    Return jpnName
  End Function

  ''' <summary>
  ''' Derives LanguageNo from the radio buttons, not the other way round, and relabels the controls
  ''' in that language. It also rebuilds the font-name label's font, so it relies on myFontStyle
  ''' being current. With neither button checked, nothing changes.
  ''' </summary>
  Private Sub myLanguageSet()
    If RadioButton_Jpn.Checked = True Then
      myOptionItem.LanguageNo = 0
      Label_Default_Open_Folder.Text = "開くフォルダ" '開くフォルダ
      myButton_FolderSelect.Text = "開く" '開く
      CheckBox_LastOpenFolder.Text = "前回のフォルダを開く" '前回のフォルダを開く
      Label_Note.Text = "*ソフトの再起動後に有効となります" '注釈文
      CheckBox_HiddenFilesFoldersRecognize.Text = "隠し属性のファイル/フォルダーを認識する"
      Label_Position.Text = "位置" '位置
      Label_Size.Text = "サイズ" 'サイズ
      CheckBox_SizeMaximize.Text = "最大化" '最大化
      Label_Font.Text = "フォント" 'フォント
      Label_FontType.Font = New Font(myOptionItem.Font_Type, Label_FontType.Font.Size, myFontStyle)
      Label_FontType.Text = GetJapaneseFontName(Label_FontType.Font.Name) 'フォント種類（日本語）
      Label_TreeWidth.Text = "ツリービュー幅" 'ツリービュー幅
      Label_Language.Text = "言語" '言語
      Button_Reset.Text = "リセット" 'リセットボタン
      Button_Cancel.Text = "キャンセル" 'キャンセルボタン
    ElseIf RadioButton_Eng.Checked = True Then
      myOptionItem.LanguageNo = 1
      Label_Default_Open_Folder.Text = "Open Folder" '開くフォルダ
      myButton_FolderSelect.Text = "Open" '開く
      CheckBox_LastOpenFolder.Text = "Open the previous folder" '前回のフォルダを開く
      Label_Note.Text = "*It becomes effective after rebooting" & ControlChars.NewLine & "   the software." '注釈文
      CheckBox_HiddenFilesFoldersRecognize.Text = "Hidden files/folders recognize."
      Label_Position.Text = "Position" '位置
      Label_Size.Text = "Size" 'サイズ
      CheckBox_SizeMaximize.Text = "Maximize" '最大化
      Label_Font.Text = "Font" 'フォント
      Label_FontType.Font = New Font(myOptionItem.Font_Type, Label_FontType.Font.Size, myFontStyle)
      Label_FontType.Text = GetEnglishFontName(Label_FontType.Font.Name) 'フォント種類（英語）
      Label_TreeWidth.Text = "TreeView Width" 'ツリービュー幅
      Label_Language.Text = "Language" '言語
      Button_Reset.Text = "Reset" 'リセットボタン
      Button_Cancel.Text = "Cancel" 'キャンセルボタン
    End If
  End Sub

  ''' <summary>
  ''' Disables the folder box and its button while the previous folder is to be opened, and disables
  ''' the position and size inputs while the window is to be maximized.
  ''' </summary>
  Private Sub myButton_ONOFF()
    If CheckBox_LastOpenFolder.Checked = True Then
      myTextBox_DefaultFolder.Enabled = False
      myButton_FolderSelect.Enabled = False
    Else
      myTextBox_DefaultFolder.Enabled = True
      myButton_FolderSelect.Enabled = True
    End If
    If CheckBox_SizeMaximize.Checked = True Then
      NumericUpDown_PositionX.Enabled = False
      NumericUpDown_PositionY.Enabled = False
      NumericUpDown_SizeX.Enabled = False
      NumericUpDown_SizeY.Enabled = False
    Else
      NumericUpDown_PositionX.Enabled = True
      NumericUpDown_PositionY.Enabled = True
      NumericUpDown_SizeX.Enabled = True
      NumericUpDown_SizeY.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Prefills the browser with the current text and writes back only on OK, so cancelling keeps the
  ''' typed path. The description follows LanguageNo.
  ''' </summary>
  Private Sub myButtonFolderSelect_Click(sender As Object, e As EventArgs) Handles myButton_FolderSelect.Click
    Dim myFolderSelect As New FolderBrowserDialog

    Select Case myOptionItem.LanguageNo
      Case 0
        myMessageTemp = "デフォルトで開くフォルダを指定してください。"
      Case 1
        myMessageTemp = "Specify a folder to open by default."
    End Select
    myFolderSelect.Description = myMessageTemp  'ダイアログボックスに表示するメッセージ部分

    myFolderSelect.SelectedPath = myTextBox_DefaultFolder.Text  '初期選択するパスを指定する
    If myFolderSelect.ShowDialog() = DialogResult.OK Then  'ダイアログを表示
      myTextBox_DefaultFolder.Text = myFolderSelect.SelectedPath  '選択されたフォルダを設定
    End If
    myFolderSelect.Dispose()  'ダイアログを廃棄
  End Sub


  ''' <summary>
  ''' After the font dialog, myFormOption_Set recomputes myFontStyle and reloads every control from
  ''' myOptionItem, including the chosen size; then language and fonts are reapplied. Values typed
  ''' into other controls are replaced by the record's values, since myFormOption_Get has not run.
  ''' </summary>
  Private Sub Label_FontType_Click(sender As Object, e As EventArgs) Handles Label_FontType.Click
    myFontGet() 'フォント変更
    myFormOption_Set() 'オプション項目を反映
    myLanguageSet() '言語設定
    myFontSet() 'フォント設定
  End Sub

  ''' <summary>
  ''' Fires for both buttons, including the one being unchecked, so myLanguageSet can run twice per
  ''' switch. It reads whichever button is checked and gives the same result each time.
  ''' </summary>
  Private Sub myLanguage_Changed() Handles RadioButton_Jpn.CheckedChanged, RadioButton_Eng.CheckedChanged
    Call myLanguageSet()
  End Sub

  Private Sub myButton_Reset_Click(sender As Object, e As EventArgs) Handles Button_Reset.Click
    myFormOption_Reset()
  End Sub

 
  ''' <summary>
  ''' Reads the controls into the record before comparing it with the snapshot. With no change, the
  ''' form closes as Cancel without asking. With a change, it asks: Yes writes the file and closes
  ''' as OK, while No sets no DialogResult here. The prompt is picked from the LanguageNo just read
  ''' from the form.
  ''' </summary>
  Private Sub myButtonOk_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click
    Dim myReturn As DialogResult

    myFormOption_Get()

    Select Case myOptionItem.LanguageNo
      Case 0
        myMessageTemp = "変更を保存しますか"
      Case 1
        myMessageTemp = "Do you want to save your changes?"
    End Select
    Try
      If myFormChangeCheck() = True Then
        myReturn = MessageBox.Show(myMessageTemp, "", MessageBoxButtons.YesNo)
        If myReturn = DialogResult.Yes Then
          myXmlWriteSetting()
          Me.DialogResult = DialogResult.OK
        Else
          '処理なし
        End If
      Else
        Me.DialogResult = DialogResult.Cancel
      End If
    Catch ex As Exception
      Select Case myOptionItem.LanguageNo
        Case 0
          myMessageTemp = "内部エラーが発生しました。"
        Case 1
          myMessageTemp = "Error occurred internus."
      End Select
      MessageBox.Show(myMessageTemp)
    End Try
  End Sub

  Private Sub myButtonCancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
  End Sub

  ''' <summary>
  ''' Cursor position at mouse down, in the coordinates of whichever listed control was pressed.
  ''' </summary>
  Private mousePoint As New Point
  Private Sub myFormOption_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Label_Position.MouseDown, myLabelStartX.MouseDown, myLabelStartY.MouseDown, Label_Size.MouseDown, myLabelStartX2.MouseDown, myLabelStartY2.MouseDown, Label_TreeWidth.MouseDown, Label_Font.MouseDown, Label_Default_Open_Folder.MouseDown, Label_Language.MouseDown, Label_Note.MouseDown, Panel1.MouseDown
    mousePoint = e.Location
  End Sub

  ''' <summary>
  ''' While the left button is held, moves the form by the cursor's offset from the press point.
  ''' Press and move come from the same control, so the offset is the same in that control's terms
  ''' and the form's. Example: pressed at (10, 5) and now at (15, 8), the form moves 5 right and 3
  ''' down.
  ''' </summary>
  Private Sub myFormOption_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Label_Position.MouseMove, myLabelStartX.MouseMove, myLabelStartY.MouseMove, Label_Size.MouseMove, myLabelStartX2.MouseMove, myLabelStartY2.MouseMove, Label_TreeWidth.MouseMove, Label_Font.MouseMove, Label_Default_Open_Folder.MouseMove, Label_Language.MouseMove, Label_Note.MouseMove, Panel1.MouseMove
    If e.Button = Windows.Forms.MouseButtons.Left Then
      Me.Left += e.X - mousePoint.X
      Me.Top += e.Y - mousePoint.Y
    End If
  End Sub

  ''' <summary>
  ''' Recomputes which inputs are enabled whenever either check box changes.
  ''' </summary>
  Private Sub myCheck_Changed() Handles CheckBox_LastOpenFolder.CheckedChanged, CheckBox_SizeMaximize.CheckedChanged
    Call myButton_ONOFF()
  End Sub

  ''' <summary>
  ''' Ctrl+A selects the whole path text.
  ''' </summary>
  Private Sub myTextBox_DefaultFolder_KeyDown(sender As Object, e As KeyEventArgs) Handles myTextBox_DefaultFolder.KeyDown
    If e.KeyCode = Keys.A Then
      If e.Control Then
        DirectCast(sender, TextBox).SelectAll()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Selects the whole number on entry, and for X also on click, so typing replaces it rather than
  ''' appending to it.
  ''' </summary>
  Private Sub NumericUpDown_PositionX_Enter(sender As Object, e As EventArgs) Handles NumericUpDown_PositionX.Enter, NumericUpDown_PositionX.MouseClick
    NumericUpDown_PositionX.Select(0, NumericUpDown_PositionX.Text.Length)
  End Sub

  Private Sub NumericUpDown_PositionY_Enter(sender As Object, e As EventArgs) Handles NumericUpDown_PositionY.Enter
    NumericUpDown_PositionY.Select(0, NumericUpDown_PositionY.Text.Length)
  End Sub

  Private Sub NumericUpDown_SizeX_Enter(sender As Object, e As EventArgs) Handles NumericUpDown_SizeX.Enter
    NumericUpDown_SizeX.Select(0, NumericUpDown_SizeX.Text.Length)
  End Sub

  Private Sub NumericUpDown_SizeY_Enter(sender As Object, e As EventArgs) Handles NumericUpDown_SizeY.Enter
    NumericUpDown_SizeY.Select(0, NumericUpDown_SizeY.Text.Length)
  End Sub

  Private Sub NumericUpDown_TreeViewFontSize_Enter(sender As Object, e As EventArgs) Handles NumericUpDown_TreeViewFontSize.Enter
    NumericUpDown_TreeViewFontSize.Select(0, NumericUpDown_TreeViewFontSize.Text.Length)
  End Sub

  Private Sub NumericUpDown_TreeViewWidth_Enter(sender As Object, e As EventArgs) Handles NumericUpDown_TreeViewWidth.Enter
    NumericUpDown_TreeViewWidth.Select(0, NumericUpDown_TreeViewWidth.Text.Length)
  End Sub
End Class
