' Loads the form's settings, places the main window from them, and sorts the files and subfolders
' of the folder held in myPlaceSort. Settings come from two sources: the XML file through
' myFormOption's readers, or myFormOption.myOptionItem when that read fails or when values changed
' in memory. Both sources fill the same form-level fields, which myInitializemyFormMain and
' myChangemyFormMain then apply. Sorting keeps three parallel DBfield arrays per list: the
' listing, the sort record, and a re-read after sorting whose SortResult flags drive retries and
' the final failure report. Whenever a sort is attempted, the grid is rebuilt from disk at the end
' through myFileData_Get or myFolderData_Get.
Imports System.IO  '追加

Partial Public Class myFormMain
    Inherits System.Windows.Forms.Form

    '*変数宣言
    'フォルダ
    Private myCountLimit As Integer = 3     'フォルダ情報取得リトライ回数
    ''' <summary>
    ''' Shared buffer for every message and status text. Each Select Case on myLanguageNo overwrites
    ''' it, so a language number other than 0 or 1 shows whatever text it last held.
    ''' </summary>
    Private myMessageTemp As String 'メッセージ一時記憶

    ''' <summary>
    ''' myClearFile resets the three file arrays together, and myClearFolder resets the three folder
    ''' arrays. ReDim x(0) leaves each array with one default element (length 1, not 0).
    ''' </summary>
    Private myFilesInfo() As DBfield    'フォルダ情報記憶
    Private myFolderInfo() As DBfield   'フォルダ情報記憶
    ''' <summary>
    ''' The failure report loops over this array's length but indexes the Check array at the same
    ''' positions, so the Check array must have at least as many entries.
    ''' </summary>
    Private myFilesInfoSort() As DBfield    'フォルダ情報記憶（並べ替え備忘録）①
    Private myFolderInfoSort() As DBfield   'フォルダ情報記憶（並べ替え備忘録）①
    Private myFilesInfoCheck() As DBfield   'フォルダ情報確認用②
    Private myFolderInfoCheck() As DBfield  'フォルダ情報確認用②

    ''' <summary>
    ''' Folder that the sort methods work in and hand to myCreate_myTempFolder; myChangemyFormMain
    ''' also reopens the tree at this path.
    ''' </summary>
    Private myPlaceSort As String   'エクスプローラーフォルダ（ソート処理）

    'フォルダオプション
    Dim Default_Open_Folder As String
    Dim Last_Open_Folder As String
    ''' <summary>
    ''' When True, and the saved folder still passes myCheckExistFolder, myInitializemyFormMain
    ''' opens Last_Open_Folder ahead of Default_Open_Folder.
    ''' </summary>
    Dim Last_Open_Folder_Switch As Boolean
    Dim Hidden_FilesFolders_Recognize As Boolean
    ''' <summary>
    ''' Pixel position and size of the window. Both setup methods apply them and then pull the
    ''' window back so its right and bottom edges stay on the screen.
    ''' </summary>
    Dim Default_Position_x As Integer
    Dim Default_Position_y As Integer
    Dim Default_Size_x As Integer
    Dim Default_Size_y As Integer
    Dim Default_Size_Full As Boolean
    Dim Font_Type As String
    Dim Font_Style As String
    Dim Font_Size As Integer
    ''' <summary>
    ''' Enum style that myChangemyFormMain applies to both grids and the tree; it is held apart from
    ''' the Font_Style text read from the settings.
    ''' </summary>
    Dim myFontStyle As System.Drawing.FontStyle
    ''' <summary>
    ''' Applied as SplitContainer1.SplitterDistance, i.e. the width in pixels of the pane holding
    ''' the tree.
    ''' </summary>
    Dim TreeView_width As Integer
    ''' <summary>
    ''' Every message in this file picks Japanese for 0 and English for 1.
    ''' </summary>
    Dim myLanguageNo As Integer    '言語ナンバー

    '全体設定読込
    Private Sub myReadXmlValue()
        ' Any read failure jumps to Catch, which reloads every field from defaults. So a file that
        ' fails part way never leaves a mix of file values and default values.
        Try

            'フォルダ
            Default_Open_Folder = myFormOption.myXmlReadString("Default_Open_Folder")
            Last_Open_Folder = myFormOption.myXmlReadString("Last_Open_Folder")
            Last_Open_Folder_Switch = myFormOption.myXmlReadBoolean("Last_Open_Folder_Switch")
            Hidden_FilesFolders_Recognize = myFormOption.myXmlReadBoolean("Hidden_FilesFolders_Recognize")

            'ウィンドウ
            Default_Position_x = myFormOption.myXmlReadInteger("Default_Position_x")
            Default_Position_y = myFormOption.myXmlReadInteger("Default_Position_y")
            Default_Size_x = myFormOption.myXmlReadInteger("Default_Size_x")
            Default_Size_y = myFormOption.myXmlReadInteger("Default_Size_y")
            Default_Size_Full = myFormOption.myXmlReadBoolean("Default_Size_Full")

            'フォント
            Font_Type = myFormOption.myXmlReadString("Font_Type")
            Font_Style = myFormOption.myXmlReadString("Font_Style")
            Font_Size = myFormOption.myXmlReadInteger("Font_Size")

            'TreeView_width
            TreeView_width = myFormOption.myXmlReadInteger("TreeView_width")

            '言語
            myLanguageNo = myFormOption.myXmlReadInteger("LanguageNo")

        Catch ex As System.Exception

            ' LanguageNo is the last key read, so on a failure this message uses the language
            ' number held before the call (0 for a field never assigned).
            Select Case myLanguageNo
                Case 0      '日本語
                    myMessageTemp _
                = "FileSortDE_Setting.xmlを読み込めませんでした。" & vbCrLf _
                & "[設定]ボタンを押して作成してください。"
                Case 1      '英語
                    myMessageTemp _
                    = "Could not load FileSortDE_Setting.xml." & vbCrLf _
                & "Press the [Option] button to create."
            End Select
            MessageBox.Show(myMessageTemp)
            ' The copy below reads myOptionItem after mySetting_defaultSet has run, so this call
            ' must come first. The assignments match myReadOptionValue field for field.
            myFormOption.mySetting_defaultSet()

            'フォルダ
            Default_Open_Folder = myFormOption.myOptionItem.Default_Open_Folder
            Last_Open_Folder = myFormOption.myOptionItem.Last_Open_Folder
            Last_Open_Folder_Switch = myFormOption.myOptionItem.Last_Open_Folder_Switch
            Hidden_FilesFolders_Recognize = myFormOption.myOptionItem.Hidden_FilesFolders_Recognize

            'ウィンドウ
            Default_Position_x = myFormOption.myOptionItem.Default_Position_x
            Default_Position_y = myFormOption.myOptionItem.Default_Position_y
            Default_Size_x = myFormOption.myOptionItem.Default_Size_x
            Default_Size_y = myFormOption.myOptionItem.Default_Size_y
            Default_Size_Full = myFormOption.myOptionItem.Default_Size_Full

            'フォント
            Font_Type = myFormOption.myOptionItem.Font_Type
            Font_Style = myFormOption.myOptionItem.Font_Style
            Font_Size = myFormOption.myOptionItem.Font_Size

            'TreeView_width
            TreeView_width = myFormOption.myOptionItem.TreeView_width

            '言語
            myLanguageNo = myFormOption.myOptionItem.LanguageNo
        End Try

        'debug
        myMessageTemp = "No.1" & vbCrLf _
            & "Default_Open_Folder = " & Default_Open_Folder & vbCrLf _
            & "Last_Open_Folder = " & Last_Open_Folder & vbCrLf _
            & "Last_Open_Folder_Switch = " & Last_Open_Folder_Switch & vbCrLf _
            & "Hidden_FilesFolders_Recognize = " & Hidden_FilesFolders_Recognize & vbCrLf _
            & "Default_Position_x = " & Default_Position_x & vbCrLf _
            & "Default_Position_y = " & Default_Position_y & vbCrLf _
            & "Default_Size_x = " & Default_Size_x & vbCrLf _
            & "Default_Size_y = " & Default_Size_y & vbCrLf _
            & "Default_Size_Full = " & Default_Size_Full & vbCrLf _
            & "Font_Type = " & Font_Type & vbCrLf _
            & "Font_Size = " & Font_Size & vbCrLf _
            & "TreeView_width = " & TreeView_width & vbCrLf _
            & "myLanguageNo = " & myLanguageNo
    End Sub

    ''' <summary>
    ''' Copies the current in-memory option values into the form fields without reading the XML
    ''' file; the assignments are the same as in the Catch branch of myReadXmlValue.
    ''' </summary>
    Private Sub myReadOptionValue()
        'フォルダ
        Default_Open_Folder = myFormOption.myOptionItem.Default_Open_Folder
        Last_Open_Folder = myFormOption.myOptionItem.Last_Open_Folder
        Last_Open_Folder_Switch = myFormOption.myOptionItem.Last_Open_Folder_Switch
        Hidden_FilesFolders_Recognize = myFormOption.myOptionItem.Hidden_FilesFolders_Recognize

        'ウィンドウ
        Default_Position_x = myFormOption.myOptionItem.Default_Position_x
        Default_Position_y = myFormOption.myOptionItem.Default_Position_y
        Default_Size_x = myFormOption.myOptionItem.Default_Size_x
        Default_Size_y = myFormOption.myOptionItem.Default_Size_y
        Default_Size_Full = myFormOption.myOptionItem.Default_Size_Full

        'フォント
        Font_Type = myFormOption.myOptionItem.Font_Type
        Font_Style = myFormOption.myOptionItem.Font_Style
        Font_Size = myFormOption.myOptionItem.Font_Size

        'TreeView_width
        TreeView_width = myFormOption.myOptionItem.TreeView_width

        '言語
        myLanguageNo = myFormOption.myOptionItem.LanguageNo

        'debug
        myMessageTemp = "No.1" & vbCrLf _
            & "Default_Open_Folder = " & Default_Open_Folder & vbCrLf _
            & "Last_Open_Folder = " & Last_Open_Folder & vbCrLf _
            & "Last_Open_Folder_Switch = " & Last_Open_Folder_Switch & vbCrLf _
            & "Hidden_FilesFolders_Recognize = " & Hidden_FilesFolders_Recognize & vbCrLf _
            & "Default_Position_x = " & Default_Position_x & vbCrLf _
            & "Default_Position_y = " & Default_Position_y & vbCrLf _
            & "Default_Size_x = " & Default_Size_x & vbCrLf _
            & "Default_Size_y = " & Default_Size_y & vbCrLf _
            & "Default_Size_Full = " & Default_Size_Full & vbCrLf _
            & "Font_Type = " & Font_Type & vbCrLf _
            & "Font_Size = " & Font_Size & vbCrLf _
            & "TreeView_width = " & TreeView_width & vbCrLf _
            & "myLanguageNo = " & myLanguageNo
    End Sub

    '初期化
    Private Sub myInitializemyFormMain()

        'フォルダオプション
        Dim myFolder As String

        'myFormMain表示
        Me.Visible = True

        '位置、サイズ上書き
        Me.Left = Default_Position_x
        ' The size from the settings is set before the clamp below, which uses it. Only the right
        ' and bottom edges are pulled back. Example: screen 1920 wide, Width 800, Left 1500 gives
        ' Left = 1120.
        Me.Top = Default_Position_y
        Me.Width = Default_Size_x
        Me.Height = Default_Size_y
        Dim myScreen As Screen
        ' Screen.FromControl picks the screen that holds the largest part of the form. The checks
        ' below use that screen's full Bounds, which include any taskbar area, rather than its
        ' working area.
        myScreen = Screen.FromControl(Me)
        Dim screenWidth As Integer = myScreen.Bounds.Width
        Dim screenHeight As Integer = myScreen.Bounds.Height
        '様々な処理
        If Me.Left + Me.Width > screenWidth Then
            Me.Left = screenWidth - Me.Width
        End If
        ' The same pull-back applies vertically. On a screen 1080 high, Height 600 and Top 700
        ' give Top 480. A window taller than the screen ends with a negative Top: Height 1200
        ' gives -120.
        If Me.Top + Me.Height > screenHeight Then
            Me.Top = screenHeight - Me.Height
        End If
        '最大化
        If Default_Size_Full = True Then
            '最大化
            Me.WindowState = FormWindowState.Maximized
        Else
            '通常化
            Me.WindowState = FormWindowState.Normal
        End If

        'Language設定
        myLanguageSet()

        'myFont設定
        myFontSet()

        'Language設定   ２
        Select Case myLanguageNo
            ' Selecting the matching radio button after myLanguageSet keeps that control in step
            ' with myLanguageNo; any other number selects neither button.
            Case 0      '日本語
                RadioButton_Jpn.Select()
            Case 1      '英語
                RadioButton_Eng.Select()
        End Select

        'TreeViewサイズ
        SplitContainer1.SplitterDistance = TreeView_width

        'TreeView　フォントサイズによる
        If TreeView1.Font.Size < 16 Then
            ' This choice reads the tree's font as it stands after myFontSet, before Font_Size is
            ' applied to it a few statements below. Sizes under 16 points take the 16-pixel icons
            ' and anything larger takes the 32-pixel ones.
            TreeView1.ImageList = ImageList_16px
        Else
            TreeView1.ImageList = ImageList_32px
        End If

        'myFont設定   ２
        myDataGridView_File.Font = New Font(myDataGridView_File.Font.Name, Font_Size, myDataGridView_File.Font.Style)
        ' Each control keeps its own font name and style and takes only Font_Size. A new Font is
        ' built because a Font's size cannot be changed in place.
        myDataGridView_Folder.Font = New Font(myDataGridView_Folder.Font.Name, Font_Size, myDataGridView_Folder.Font.Style)
        TreeView1.Font = New Font(TreeView1.Font.Name, Font_Size, TreeView1.Font.Style)

        '枠線を細く
        myDataGridView_File.Columns(1).DividerWidth = 1
        ' Columns(1) is addressed directly, so both grids must already have at least two columns
        ' when this runs.
        myDataGridView_Folder.Columns(1).DividerWidth = 1

        'バックカラー
        myDataGridView_File.Columns(1).DefaultCellStyle.BackColor = Color.White
        ' Set on the column's default cell style, so every row added later is drawn dim gray on
        ' white in that column without further work.
        myDataGridView_File.Columns(1).DefaultCellStyle.ForeColor = Color.DimGray
        myDataGridView_Folder.Columns(1).DefaultCellStyle.BackColor = Color.White
        myDataGridView_Folder.Columns(1).DefaultCellStyle.ForeColor = Color.DimGray

        'フォルダオープン
        '起動引数フォルダオープン
        If myArgOpenFolderFlag And myCheckExistFolder(myArgOpenFolder) <> "" Then
            ' The start folder is tried in this order: the start-up argument, the last folder when
            ' Last_Open_Folder_Switch is on, the default folder, and then the program's own
            ' directory. Each candidate needs a non-empty answer from myCheckExistFolder. VB's And
            ' does not short-circuit, so myCheckExistFolder runs even when the flag is False.
            myFolder = myArgOpenFolder
        ElseIf Last_Open_Folder_Switch And myCheckExistFolder(Last_Open_Folder) <> "" Then
            ' Only the default-folder branch below rewrites its path, and it upper-cases just the
            ' first character: c:\Data becomes C:\Data. The argument and last-folder paths are
            ' used as given.
            myFolder = Last_Open_Folder
        ElseIf myCheckExistFolder(Default_Open_Folder) <> "" Then
            'フォルダレター 大文字（笑）
            myFolder = Default_Open_Folder.Substring(0, 1).ToUpperInvariant _
                       & Default_Open_Folder.Substring(1, Default_Open_Folder.Length - 1)
        Else
            ' Fallback when no candidate passes, so myTreeView_Folder_Initialize always receives a
            ' folder to open.
            myFolder = My.Application.Info.DirectoryPath
        End If
        'TreeViewの初期化
        myTreeView_Folder_Initialize(myFolder, False)

        'アクティブコントロール
        Me.ActiveControl = myButton_Exit    '閉じるボタン

    End Sub

    ''' <summary>
    ''' Re-applies settings to the running form, with the same placement and screen clamp as
    ''' myInitializemyFormMain. The differences: the radio button is selected before myLanguageSet,
    ''' myFontSet is not called, and fonts take myFontStyle instead of each control's own style. The
    ''' tree also reopens at myPlaceSort rather than choosing a start folder.
    ''' </summary>
    Private Sub myChangemyFormMain()
        'myFormMain表示
        Me.Visible = True

        '位置、サイズ上書き
        Me.Left = Default_Position_x
        Me.Top = Default_Position_y
        Me.Width = Default_Size_x
        Me.Height = Default_Size_y
        Dim myScreen As Screen
        myScreen = Screen.FromControl(Me)
        Dim screenWidth As Integer = myScreen.Bounds.Width
        Dim screenHeight As Integer = myScreen.Bounds.Height
        '様々な処理
        If Me.Left + Me.Width > screenWidth Then
            Me.Left = screenWidth - Me.Width
        End If
        If Me.Top + Me.Height > screenHeight Then
            Me.Top = screenHeight - Me.Height
        End If
        '最大化
        If Default_Size_Full = True Then
            '最大化
            Me.WindowState = FormWindowState.Maximized
        Else
            '通常化
            Me.WindowState = FormWindowState.Normal
        End If

        'Language設定   ２
        Select Case myLanguageNo
            Case 0      '日本語
                RadioButton_Jpn.Select()
            Case 1      '英語
                RadioButton_Eng.Select()
        End Select

        'Language設定
        myLanguageSet()

        'TreeView　フォントサイズによる
        If Font_Size < 16 Then
            ' This first pick compares Font_Size itself, and the tree font is then set to
            ' Font_Size in Regular style.
            TreeView1.ImageList = ImageList_16px
        Else
            TreeView1.ImageList = ImageList_32px
        End If
        TreeView1.Font = New Font(TreeView1.Font.Name, Font_Size, FontStyle.Regular)

        'TreeViewサイズ
        SplitContainer1.SplitterDistance = TreeView_width

        'ざんねんだけど再更新
        'TreeView　フォントサイズによる
        If TreeView1.Font.Size < 16 Then
            ' Repeated after the splitter move. Because the tree font now carries Font_Size, this
            ' gives the same list as the first pick: Font_Size 18 selects the 32-pixel icons both
            ' times.
            TreeView1.ImageList = ImageList_16px
        Else
            TreeView1.ImageList = ImageList_32px
        End If
        ' Grids and tree all take myFontStyle here, replacing the Regular style just given to the
        ' tree.
        myDataGridView_File.Font = New Font(myDataGridView_File.Font.Name, Font_Size, myFontStyle)
        myDataGridView_Folder.Font = New Font(myDataGridView_Folder.Font.Name, Font_Size, myFontStyle)
        TreeView1.Font = New Font(TreeView1.Font.Name, Font_Size, myFontStyle)

        'TreeViewの初期化
        myTreeView_Folder_Initialize(myPlaceSort, False)

        'アクティブコントロール
        Me.ActiveControl = myButton_Exit    '閉じるボタン

    End Sub

    'フォルダー情報取得（ファイル）
    Private Sub myFileData_Get()

        '既存ファイル情報クリア
        myClearFile()
        'ファイル情報取得
        myGetFileInfo()
        'ファイル情報を一覧表示する
        myDataGridView_File_Set()
        ' The order matters. Clearing first resets the three arrays and the grid, myGetFileInfo
        ' refills the listing, and myDataGridView_File_Set builds the rows.
        ' myDataGridView_FileInfo_Get runs last, once those rows exist.
        myDataGridView_FileInfo_Get()
    End Sub    'ファイルデータ取得（Subroutine）

    ''' <summary>
    ''' Folder counterpart of myFileData_Get, with the same clear, read, display order.
    ''' </summary>
    Private Sub myFolderData_Get()
        '既存フォルダ情報クリア
        myClearFolder()
        myGetFolderInfo()
        'フォルダ情報を一覧表示する
        myDataGridView_Folder_Set()
        myDataGridView_FolderInfo_Get()
    End Sub    'フォルダー情報取得（Subroutine）

    ''' <summary>
    ''' Calls myDataGridView_File_Set again without a new disk read. A grid with zero rows is left
    ''' untouched, so nothing is rebuilt before a folder has been listed.
    ''' </summary>
    Private Sub myRestoreFile()
        '元に戻す
        If myDataGridView_File.RowCount <> 0 Then
            myDataGridView_File_Set()
        End If
    End Sub      'ファイルデータをもとに戻す（Subroutine）

    ''' <summary>
    ''' Same for the folder grid: zero rows means no rebuild.
    ''' </summary>
    Private Sub myRestoreFolder()
        '元に戻す
        If myDataGridView_Folder.RowCount <> 0 Then
            myDataGridView_Folder_Set()
        End If
    End Sub     'フォルダデータをもとに戻す（Subroutine）

    ''' <summary>
    ''' Each ReDim discards the previous contents and leaves one default element. The sort arrow is
    ''' reset by hand so the emptied grid shows no column as sorted.
    ''' </summary>
    Private Sub myClearFile()
        '表示
        ReDim myFilesInfo(0)
        ReDim myFilesInfoSort(0)
        ReDim myFilesInfoCheck(0)

        '表示クリア
        myDataGridView_File.Rows.Clear()
        ' SortedColumn is Nothing when no column has been sorted, hence the check before touching
        ' its header cell.
        If myDataGridView_File.SortedColumn IsNot Nothing Then
            myDataGridView_File.SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
        End If
    End Sub    '全行消去（Subroutine）

    ''' <summary>
    ''' Folder counterpart of myClearFile, resetting the three folder arrays and the folder grid.
    ''' </summary>
    Private Sub myClearFolder()
        '表示
        ReDim myFolderInfo(0)
        ReDim myFolderInfoSort(0)
        ReDim myFolderInfoCheck(0)

        '表示クリア
        myDataGridView_Folder.Rows.Clear()
        If myDataGridView_Folder.SortedColumn IsNot Nothing Then
            myDataGridView_Folder.SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
        End If
    End Sub    '全行消去（Subroutine）

    ''' <summary>
    ''' Reorders the listed files on disk, then reports the outcome. If myFilesSortUpDownCheck
    ''' refuses, only a message is shown. Otherwise it makes one temp folder, runs mySortFileSub,
    ''' and re-reads the folder. When myFilesSortResultCheck still flags entries, three fallback
    ''' stages run before a final re-read. The temp folder is removed once afterwards, and the file
    ''' list is reloaded.
    ''' </summary>
    Private Sub mySortFile()
        Dim myCount1 As Integer
        Dim myCount2 As Integer = 0     'なぜか再帰的に再生すると０に戻らないので
        Dim myTempFolder As String    '一時フォルダ先

        ' False stops here with only a message: no temp folder, no change on disk, no reload.
        If myFilesSortUpDownCheck() = False Then
            Select Case myLanguageNo
                Case 0      '日本語
                    myMessageTemp _
                        = "並べ替えしていません。"
                Case 1      '英語
                    myMessageTemp _
                        = "It is not sorted."
            End Select
            MessageBox.Show(myMessageTemp)
        Else
            '一時フォルダーを作成する
            Try
                ' If the temp folder cannot be made, the listing is reloaded and the sort is
                ' abandoned before mySortFileSub is ever called.
                myTempFolder = myCreate_myTempFolder(myPlaceSort)
            Catch ex As System.Exception
                MessageBox.Show(ex.GetType().ToString() + vbCrLf + ex.Message, "処理結果/Processing result")
                myFileData_Get()
                Exit Sub
            End Try
            Try
                '処理中
                'ソートする
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "ソート中"
                    Case 1      '英語
                        myMessageTemp = "Sorting"
                End Select
                ToolStripStatusLabel1.Text = myMessageTemp
                ' DoEvents lets the status label repaint; the sort runs on the UI thread and the
                ' new text would otherwise not appear until it ends.
                Application.DoEvents()
                mySortFileSub(myTempFolder)
                'フォルダー情報取得
                myGetFileInfoCheck()
                ' True leads into the fallback stages. The final report treats the same True as
                ' meaning some entries in myFilesInfoCheck have SortResult False.
                If myFilesSortResultCheck() = True Then
                    'もう一度トライ(1)
                    Select Case myLanguageNo
                        Case 0      '日本語
                            myMessageTemp = "別の方法でソート中(1)"
                        Case 1      '英語
                            myMessageTemp = "Sorting in another way(1)."
                    End Select
                    ToolStripStatusLabel1.Text = myMessageTemp
                    Application.DoEvents()
                    ' First, myCountLimit random passes: with the default of 3, myCount2 runs 0,
                    ' 1, 2. Then one rename pass, then the plain sort again, all using the same
                    ' temp folder. Only after the last step is the folder re-read.
                    For myCount2 = 0 To myCountLimit - 1
                        mySortFileSub_Random(myTempFolder)
                    Next
                    'もう一度トライ(2)
                    Select Case myLanguageNo
                        Case 0      '日本語
                            myMessageTemp = "別の方法でソート中(2)"
                        Case 1      '英語
                            myMessageTemp = "Sorting in another way(2)."
                    End Select
                    ToolStripStatusLabel1.Text = myMessageTemp
                    Application.DoEvents()
                    mySortFileSub_Rename(myTempFolder)
                    'もう一度トライ(3)
                    Select Case myLanguageNo
                        Case 0      '日本語
                            myMessageTemp = "別の方法でソート中(3)"
                        Case 1      '英語
                            myMessageTemp = "Sorting in another way(3)."
                    End Select
                    ToolStripStatusLabel1.Text = myMessageTemp
                    Application.DoEvents()
                    mySortFileSub(myTempFolder)
                    myGetFileInfoCheck()
                End If
            Catch ex2 As FileMoveFailedException
                MessageBox.Show(ex2.GetType().ToString() + vbCrLf + ex2.Message, "処理結果/Processing result")
                ' Each handler re-reads the folder so that the report below describes the disk
                ' after the partial sort, not the state before the exception.
                myGetFileInfoCheck()
            Catch ex3 As System.UnauthorizedAccessException
                MessageBox.Show(ex3.GetType().ToString() + vbCrLf + ex3.Message, "処理結果/Processing result")
                myGetFileInfoCheck()
            Catch ex4 As System.Exception
                MessageBox.Show(ex4.GetType().ToString() + vbCrLf + ex4.Message, "処理結果/Processing result")
                myGetFileInfoCheck()
            End Try
            '一時フォルダ削除
            myDelete_myTempFolder(myTempFolder)
            ' The failure list walks positions 0 to the Sort array's length minus 1 and names
            ' every Check entry whose SortResult is False, numbered from 1. With four entries
            ' where positions 1 and 3 failed, the lines read "2 / name" and "4 / name".
            If myFilesSortResultCheck() = True Then
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "一部ファイルの並び替え失敗"
                    Case 1      '英語
                        myMessageTemp = "Some files sorting failed."
                End Select
                ToolStripStatusLabel1.Text = myMessageTemp
                Application.DoEvents()
                'すべてを示すトライ
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "申し訳ありませんが、下記ファイルの並べ替えに失敗しました。" & vbCrLf _
                        & vbCrLf
                    Case 1      '英語
                        myMessageTemp = "Sorry, but the sorting of the following files failed." & vbCrLf _
                        & vbCrLf
                End Select
                For myCount1 = 0 To myFilesInfoSort.Length - 1
                    If myFilesInfoCheck(myCount1).SortResult = False Then
                        myMessageTemp = myMessageTemp _
                        & (myCount1 + 1).ToString & " / " & myFilesInfoCheck(myCount1).FileName & vbCrLf
                    End If
                Next
                MessageBox.Show(myMessageTemp)
            Else
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "ソート終了"
                    Case 1      '英語
                        myMessageTemp = "Sorting finished."
                End Select
                ToolStripStatusLabel1.Text = myMessageTemp
                ' The bar is filled only on success; the failure branch leaves it wherever the
                ' sort left it.
                ToolStripProgressBar1.Value = 100
                Application.DoEvents()
                '処理結果
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "ソート終了"
                    Case 1      '英語
                        myMessageTemp = "Sorting finished."
                End Select
                MessageBox.Show(myMessageTemp)
            End If
            'フォルダーの情報
            myFileData_Get()
            'プログレスバー停止
            ToolStripProgressBar1.Value = 1
            ' Whichever branch ran, the file list has been rebuilt from disk above, and the bar
            ' and status text are reset here.
            ToolStripProgressBar1.Value = 0
            'テキスト停止
            ToolStripStatusLabel1.Text = ""
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Folder counterpart of mySortFile, with two differences. Every sort pass gets its own temp
    ''' folder, created just before the pass and deleted right after it. The selected tree node is
    ''' also refreshed before the report.
    ''' </summary>
    Private Sub mySortFolder()
        Dim myCount1 As Integer
        Dim myCount2 As Integer = 0     'なぜか再帰的に再生すると０に戻らないので
        Dim myTempFolder As String    '一時フォルダ先

        If myFolderSortUpDownCheck() = False Then
            Select Case myLanguageNo
                Case 0      '日本語
                    myMessageTemp _
                        = "並べ替えしていません。"
                Case 1      '英語
                    myMessageTemp _
                        = "It is not sorted."
            End Select
            MessageBox.Show(myMessageTemp)
        Else
            '一時フォルダーを作成する
            Try
                '一時フォルダーを作成する
                myTempFolder = myCreate_myTempFolder(myPlaceSort)
                ' A temp folder is made and removed at once only to see whether creation works. On
                ' failure the folder list is reloaded and the sort stops.
                myDelete_myTempFolder(myTempFolder)
            Catch ex As System.Exception
                MessageBox.Show(ex.GetType().ToString() + vbCrLf + ex.Message, "処理結果/Processing result")
                myFolderData_Get()
                Exit Sub
            End Try
            Try
                '処理中
                'ソートする
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "ソート中"
                    Case 1      '英語
                        myMessageTemp = "Sorting"
                End Select
                ToolStripStatusLabel1.Text = myMessageTemp
                Application.DoEvents()
                '一時フォルダーを作成する
                myTempFolder = myCreate_myTempFolder(myPlaceSort)
                ' Deleted before myGetFolderInfoCheck, so the re-read runs after the temp folder
                ' is already gone.
                mySortFolderSub(myTempFolder)
                myDelete_myTempFolder(myTempFolder)
                'フォルダー情報取得
                myGetFolderInfoCheck()
                If myFolderSortResultCheck() = True Then
                    'もう一度トライ(1)
                    Select Case myLanguageNo
                        Case 0      '日本語
                            myMessageTemp = "別の方法でソート中(1)"
                        Case 1      '英語
                            myMessageTemp = "Sorting in another way(1)."
                    End Select
                    ToolStripStatusLabel1.Text = myMessageTemp
                    Application.DoEvents()
                    ' Each of the myCountLimit random passes gets a fresh temp folder, which is
                    ' removed right after its pass.
                    For myCount2 = 0 To myCountLimit - 1
                        '一時フォルダーを作成する
                        myTempFolder = myCreate_myTempFolder(myPlaceSort)
                        mySortFolderSub_Random(myTempFolder)
                        myDelete_myTempFolder(myTempFolder)
                    Next
                    'もう一度トライ(2)
                    Select Case myLanguageNo
                        Case 0      '日本語
                            myMessageTemp = "別の方法でソート中(2)"
                        Case 1      '英語
                            myMessageTemp = "Sorting in another way(2)."
                    End Select
                    ToolStripStatusLabel1.Text = myMessageTemp
                    Application.DoEvents()
                    mySortFolderSub_Rename(myTempFolder)
                    'もう一度トライ(3)
                    Select Case myLanguageNo
                        Case 0      '日本語
                            myMessageTemp = "別の方法でソート中(3)"
                        Case 1      '英語
                            myMessageTemp = "Sorting in another way(3)."
                    End Select
                    ToolStripStatusLabel1.Text = myMessageTemp
                    Application.DoEvents()
                    '一時フォルダーを作成する
                    myTempFolder = myCreate_myTempFolder(myPlaceSort)
                    ' The plain sort is retried with a new temp folder, which is removed before
                    ' the list is re-read for the report.
                    mySortFolderSub(myTempFolder)
                    myDelete_myTempFolder(myTempFolder)
                    myGetFolderInfoCheck()
                End If
            Catch ex2 As FileMoveFailedException
                MessageBox.Show(ex2.GetType().ToString() + vbCrLf + ex2.Message, "処理結果/Processing result")
                '一時フォルダ削除
                myDelete_myTempFolder(myTempFolder)
                ' Each handler removes the temp folder of the pass that failed and re-reads the
                ' list, so the report matches the disk.
                myGetFolderInfoCheck()
            Catch ex3 As System.UnauthorizedAccessException
                MessageBox.Show(ex3.GetType().ToString() + vbCrLf + ex3.Message, "処理結果/Processing result")
                '一時フォルダ削除
                myDelete_myTempFolder(myTempFolder)
                myGetFolderInfoCheck()
            Catch ex4 As System.Exception
                MessageBox.Show(ex4.GetType().ToString() + vbCrLf + ex4.Message, "処理結果/Processing result")
                '一時フォルダ削除
                myDelete_myTempFolder(myTempFolder)
                myGetFolderInfoCheck()
            End Try
            '一時フォルダ削除
            myDelete_myTempFolder(myTempFolder)
            'ツリーノード更新
            If TreeView1.SelectedNode.IsExpanded Then
                ' Only an expanded selected node is collapsed and re-expanded; a collapsed one is
                ' left as it is. Collapse(False) also collapses its child nodes. SelectedNode is
                ' used without a Nothing check, so a node must be selected when this runs.
                TreeView1.SelectedNode.Collapse(False)
                TreeView1.SelectedNode.Expand()
            End If
            If myFolderSortResultCheck() = True Then
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "一部フォルダの並び替え失敗"
                    Case 1      '英語
                        myMessageTemp = "Some folders sorting failed."
                End Select
                ToolStripStatusLabel1.Text = myMessageTemp
                Application.DoEvents()
                'すべてを示すトライ
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "申し訳ありませんが、下記フォルダの並べ替えに失敗しました。" & vbCrLf _
                        & vbCrLf
                    Case 1      '英語
                        myMessageTemp = "Sorry, but the sorting of the following folders failed." & vbCrLf _
                        & vbCrLf
                End Select
                For myCount1 = 0 To myFolderInfoSort.Length - 1
                    ' Same numbered list as for files, taking FolderName from the Check array at
                    ' each position of the Sort array.
                    If myFolderInfoCheck(myCount1).SortResult = False Then
                        myMessageTemp = myMessageTemp _
                        & (myCount1 + 1).ToString & " / " & myFolderInfoCheck(myCount1).FolderName & vbCrLf
                    End If
                Next
                MessageBox.Show(myMessageTemp)
            Else
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "ソート終了"
                    Case 1      '英語
                        myMessageTemp = "Sorting finished."
                End Select
                ToolStripStatusLabel1.Text = myMessageTemp
                ToolStripProgressBar1.Value = 100
                Application.DoEvents()
                '処理結果
                Select Case myLanguageNo
                    Case 0      '日本語
                        myMessageTemp = "ソート終了"
                    Case 1      '英語
                        myMessageTemp = "Sorting finished."
                End Select
                MessageBox.Show(myMessageTemp)
            End If
            'フォルダーの情報
            myFolderData_Get()
            'プログレスバー停止
            ToolStripProgressBar1.Value = 1
            ' As in mySortFile, the folder grid has been rebuilt from disk above, and the bar and
            ' status text are cleared here.
            ToolStripProgressBar1.Value = 0
            'テキスト停止
            ToolStripStatusLabel1.Text = ""
            Application.DoEvents()
        End If

    End Sub


End Class
