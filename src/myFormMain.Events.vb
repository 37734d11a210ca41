' Partial main-form code that wires a drive-and-folder TreeView to two DataGridViews, one for
' files and one for folders, and handles buttons, language, fonts, form dragging and device-change
' messages. myTreeView1_DriveRefresh picks a starting folder, and myTreeView_Folder_Initialize
' rebuilds the root drive nodes and walks down that path, expanding node by node. Each expansion
' raises Before_Expand, which fills in subfolder nodes on demand behind a "dummy" placeholder.
' Selecting a node turns its FullPath into myPlaceSort, which the sort, restore, close and
' status-bar code all read afterwards. myLanguageNo and the font settings drive the visible texts,
' and myMessageTemp is shared scratch text for diagnostics and message boxes.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO


Partial Public Class myFormMain
    Inherits System.Windows.Forms.Form

#Region "View_DisplayArea"
    'View Display Area Setting Start ビュー 表示エリア設定
    Private Sub myDataGridView_DisplayArea_Set(myResearchDataGridView As DataGridView,
            myLine As Integer, myPosition As Boolean)
        ' myPosition    True = Top, False = Bottom
        Dim myRowCount As Integer = 0
        ' Number of rows that fit in the visible area, used by the bottom-alignment branch.
        Dim myVisibleRowCount As Integer = 0

        ' TypeOf on Nothing yields False, so a missing grid ends the method before any row access.
        If Not TypeOf myResearchDataGridView Is DataGridView Then Exit Sub
        myRowCount = myResearchDataGridView.Rows.Count
        ' Visible rows form an inclusive range: if the False call returns 19 and the True call
        ' returns 10, then 19 - 10 + 1 = 10 rows are counted.
        myVisibleRowCount = myDataGridView_DisplayArea_Get(myResearchDataGridView, False) _
        - myDataGridView_DisplayArea_Get(myResearchDataGridView, True) _
        + 1
        ' Top mode puts row myLine first on screen, clamped to the last row when myLine is past
        ' the end.
        If myPosition Then
            ' top
            If myLine >= myRowCount Then
                myResearchDataGridView.FirstDisplayedScrollingRowIndex = myRowCount - 1
            Else
                myResearchDataGridView.FirstDisplayedScrollingRowIndex = myLine
            End If
        Else
            ' bottom
            If myLine > myRowCount Then
                ' Bottom mode aims to leave row myLine as the last visible row.
                myResearchDataGridView.FirstDisplayedScrollingRowIndex = myRowCount - 1
            ElseIf myLine < myVisibleRowCount Then
                ' When myLine falls inside the first screenful, the grid just scrolls to the top.
                ' Otherwise the first row becomes myLine - visible + 1: with myLine 50 and 10
                ' visible rows, rows 41 to 50 show and 50 sits at the bottom.
                myResearchDataGridView.FirstDisplayedScrollingRowIndex = 0
            Else
                ' Backward scrollbar
                myResearchDataGridView.FirstDisplayedScrollingRowIndex = myLine - myVisibleRowCount + 1
            End If
        End If
    End Sub
    'View Display Area Setting End ビュー 表示エリア設定
#End Region

#Region "mySortFile_Header_Sort"
    ''' <summary>
    ''' Triggered after either grid finishes a column sort (see myDataGridView_Sorted). It runs the
    ''' same four steps in a fixed order for whichever tab is showing: sort state get, info get,
    ''' sort state set, selection update.
    ''' </summary>
    Private Sub myDataGridView_Header_Sort()
        Select Case myTabControl.SelectedIndex
            Case 0
                myDataGridView_FileSort_Get()
                myDataGridView_FileInfo_Get()
                myDataGridView_FileSort_Set()
                myDataGridView_File_Select_Update()
            Case 1
                myDataGridView_FolderSort_Get()
                myDataGridView_FolderInfo_Get()
                myDataGridView_FolderSort_Set()
                myDataGridView_Folder_Select_Update()
            Case Else
                ' Only tabs 0 (files) and 1 (folders) exist, so any other index is reported as an
                ' internal error.
                MessageBox.Show("内部エラー(タブ処理)" & vbNewLine & "/Internal error (tab processing)")
        End Select

    End Sub


#End Region

#Region "TreeView_Function"
    'TreeView select node expand start  Nodeを展開
    Private Sub myTreeView_Folder_Initialize(myOpenFolder As String, Optional myOpenNode As Boolean = True)
        ' OpenNode = True Open, False = Close
        ' 使用しているのは最後の展開だけTreeView
        ' ネットワークにも対応しました。
        TreeView1.BeginUpdate()

        Dim myBackslash As String
        Dim myFolderPath As String
        Dim myDirectoryName As String
        Dim myDirectoryPath As String
        ' Clears and rebuilds every root drive node, so earlier expansions are lost and the walk
        ' below always starts from fresh roots.
        myTreeView_Root_Initialize()

        '先頭の文字を大文字にする
        Dim myString As String = myOpenFolder.Substring(0, 1).ToUpperInvariant() & myOpenFolder.Substring(1, myOpenFolder.Length - 1)

        'myDirectoryName: 末尾の"\"チェック開始
        If myString.Substring(myString.Length - 1, 1) = "\" Then
            ' Both forms are kept. myDirectoryName always ends in "\" so the scanning loop finds a
            ' separator after the last segment, and myDirectoryPath has none so GetFileName yields
            ' that last segment. "C:\Work\" and "C:\Work" both give "C:\Work\" and "C:\Work".
            myDirectoryName = myString
            myDirectoryPath = myString.Substring(0, myString.Length - 1)
        Else
            ' Adds the trailing separator the segment scanner depends on.
            myDirectoryName = myString & "\"
            myDirectoryPath = myString
        End If


        'myRootPath: 最初の"\"をチェック
        Dim myDrivePath As String = System.IO.Path.GetPathRoot(myString)

        ' The drive's name without its trailing separator, "C:\" to "C:" and "/" to "" (a mount
        ' point such as "/mnt/fat" stays as it is), to match the node text built in
        ' myTreeView_Root_Initialize.
        myFolderPath = New System.IO.DriveInfo(myString).Name.Replace("\", "").TrimEnd("/"c)


        Dim i As Integer
        Dim myStartBackslash As Integer
        Dim myEndBackslash As Integer
        Dim myDecision As String
        Dim myLastDirectoryName As String
        ' The final folder name, for example "Sub" for "C:\Work\Sub". The walk below stops once it
        ' reaches a segment equal to this.
        myLastDirectoryName = System.IO.Path.GetFileName(myDirectoryPath)
        i = 0
        myStartBackslash = 0
        myEndBackslash = 0

        Dim myNode As TreeNode
        ' Selects and expands the root whose text matches the drive name. Expand raises
        ' BeforeExpand, so Before_Expand fills this node's child folders before the walk looks for
        ' them.
        For Each myNode In TreeView1.Nodes
            If myNode.Text = myFolderPath Then
                ' Root Node Set Root ノード設定
                TreeView1.SelectedNode = myNode
                ' Root Node Expand Root ノード展開
                myNode.Expand()
            End If
        Next
        ' Check if it is a root node 
        ' ルートノードかチェックする

        If myString <> myDrivePath Then
            ' Walks myDirectoryName one segment at a time. For "C:\Work\Sub\": the first pass
            ' gives "C:", which is not a child of the selected root, so nothing changes. The
            ' second pass moves i from 3 to 8 and takes Substring(3, 4) = "Work". The third pass
            ' takes "Sub" and ends the loop.
            Do
                ' Advances i to the next "\" or "/" of the path, both of which count as
                ' separators.
                Do Until myDirectoryName.Substring(i, 1) = "\" Or myDirectoryName.Substring(i, 1) = "/"
                    myBackslash = myDirectoryName.Substring(i, 1)
                    i += 1
                Loop

                ' Steps past the separator, so myEndBackslash becomes the start of the next
                ' segment.
                i += 1
                ' Segment text between the previous separator and the one just found; the length
                ' is i - myEndBackslash - 1 because i is already past the separator.
                myDecision = myDirectoryName.Substring(myEndBackslash, i - myEndBackslash - 1)
                ' Only children of the currently selected node are compared. A match moves the
                ' selection one level deeper and expands it, which loads that node's children for
                ' the next pass.
                For Each myNode In TreeView1.SelectedNode.Nodes
                    If myNode.Text = myDecision Then
                        ' Last Direct of Node Set Direct ノードDirect設定
                        TreeView1.SelectedNode = myNode
                        ' Last Direct of Node Expand Direct ノードDirect展開
                        myNode.Expand()
                    End If
                Next
                ' Start index of the next segment.
                myEndBackslash = i
            Loop Until myDecision = myLastDirectoryName

            ' Final state of the reached node follows the caller's flag; myTreeView1_DriveRefresh
            ' passes the previous selection's expanded state.
            If myOpenNode Then
                ' Expand node ノードを開く
                TreeView1.SelectedNode.Expand()
            Else
                ' Collapse node ノードを閉じる
                TreeView1.SelectedNode.Collapse()
            End If
        End If

        TreeView1.EndUpdate()
        ' Scrolls the tree so the node reached by the walk is on screen.
        TreeView1.SelectedNode.EnsureVisible()
    End Sub
    ''' <summary>
    ''' Creates one root node per ready drive, each with colour, tooltip, icon and an expand
    ''' placeholder.
    ''' </summary>
    Private Sub myTreeView_Root_Initialize()
        ' Start Drive Check ドライブチェック開始
        TreeView1.Nodes.Clear()
        Dim myNode As TreeNode
        ' Counts only the drives actually added, so it is always the index of the node just added.
        ' Drives that are not ready are skipped without moving it.
        Dim myIconNumber As Integer = 0
        For Each myDriveInfo As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()

            If myDriveInfo.IsReady Then
                ' Node text is the drive name without separators, "D:\" becoming "D:", matching
                ' the text myTreeView_Folder_Initialize searches for.
                myNode = New TreeNode(myDriveInfo.Name.Replace("\", "").TrimEnd("/"c))
                TreeView1.Nodes.Add(myNode)

                ' FAT12, FAT16, FAT32 and exFAT drives are shown in blue with the format as
                ' tooltip. These are the same four formats myButton_Sort_Click accepts for
                ' sorting; every other format is grey.
                If myDriveInfo.DriveFormat = "FAT12" _
                  Or myDriveInfo.DriveFormat = "FAT16" _
                  Or myDriveInfo.DriveFormat = "FAT32" _
                  Or myDriveInfo.DriveFormat = "exFAT" Then
                    TreeView1.Nodes(myIconNumber).ForeColor = Color.Blue
                    ' Tooltip Text
                    TreeView1.Nodes(myIconNumber).ToolTipText = myDriveInfo.DriveFormat
                Else
                    TreeView1.Nodes(myIconNumber).ForeColor = Color.Gray
                End If

                ' Icon indexes refer to the tree's image list. Folders use 0 and 1 (see
                ' Before_Expand), so drive types start at 2.
                Select Case myDriveInfo.DriveType
                    Case IO.DriveType.Removable
                        ' = 2
                        TreeView1.Nodes(myIconNumber).ImageIndex = 2
                        TreeView1.Nodes(myIconNumber).SelectedImageIndex = 2
                    Case IO.DriveType.Fixed
                        ' = 3
                        TreeView1.Nodes(myIconNumber).ImageIndex = 3
                        TreeView1.Nodes(myIconNumber).SelectedImageIndex = 3
                    Case IO.DriveType.Network
                        ' = 4
                        TreeView1.Nodes(myIconNumber).ImageIndex = 4
                        TreeView1.Nodes(myIconNumber).SelectedImageIndex = 4
                    Case IO.DriveType.CDRom
                        TreeView1.Nodes(myIconNumber).ImageIndex = 5
                        TreeView1.Nodes(myIconNumber).SelectedImageIndex = 5
                    Case IO.DriveType.Ram
                        TreeView1.Nodes(myIconNumber).ImageIndex = 6
                        TreeView1.Nodes(myIconNumber).SelectedImageIndex = 6
                    Case Else
                        ' Default Open Folder
                        TreeView1.Nodes(myIconNumber).ImageIndex = 0
                        ' Unlisted drive types get the folder pair: closed image 0, selected image
                        ' 1.
                        TreeView1.Nodes(myIconNumber).SelectedImageIndex = 1
                End Select
                ' If there is a child, add dummy
                ' 子がある場合はダミーを追加する
                If Directory.GetDirectories(myDriveInfo.Name).Any Then
                    ' A placeholder child makes the expand marker appear without reading deeper
                    ' levels. Before_Expand clears it and lists the real subfolders.
                    myNode.Nodes.Add("dummy")
                End If

                ' Close Node ノードクローズ
                TreeView1.Nodes(myIconNumber).Collapse(False)

                ' Appends a diagnostic block per drive to myMessageTemp. This method never resets
                ' it, so the text grows with each rebuild.
                myMessageTemp = myMessageTemp &
                "DriveType = " & myDriveInfo.Name & " / " &
                ".DriveType = " & CInt(myDriveInfo.DriveType) & " / " _
                & vbNewLine _
                & "VolumeLabel" & vbTab & "= " & myDriveInfo.VolumeLabel & vbNewLine _
                & "DriveFormat" & vbTab & "= " & myDriveInfo.DriveFormat & vbNewLine _
                & "RootDirectory" & vbTab & "= " & myDriveInfo.RootDirectory.FullName _
                & vbNewLine & vbNewLine
                myIconNumber += 1


            End If

        Next

    End Sub
    ''' <summary>
    ''' Chooses the folder to re-open, first match wins: the current myPlaceSort, then the last-open
    ''' folder if that option is on, then the default folder, then the executable's folder. Each
    ''' candidate is checked with myCheckExistFolder, which gives "" when nothing exists there.
    ''' </summary>
    Private Sub myTreeView1_DriveRefresh()
        ' Start tree Display ツリー表示開始
        Dim myTreeDisp As String

        If Not myCheckExistFolder(myPlaceSort) = "" Then
            ' Latest processing location
            myTreeDisp = myPlaceSort
            ' Load final Return location 
        ElseIf Last_Open_Folder_Switch And Not myCheckExistFolder(Last_Open_Folder) = "" Then
            myTreeDisp = Last_Open_Folder
            ' Default Patch
        ElseIf Not myCheckExistFolder(Default_Open_Folder) = "" Then
            ' Capitalizes the first letter, "c:\data" becoming "C:\data", so the drive part
            ' matches the root node text.
            myTreeDisp = Default_Open_Folder.Substring(0, 1).ToUpperInvariant() &
            Default_Open_Folder.Substring(1, Default_Open_Folder.Length - 1)
        Else
            ' Exe Patch
            myTreeDisp = My.Application.Info.DirectoryPath


        End If
        ' The expanded state is read from the current selection before the tree is rebuilt, so the
        ' re-selected node opens or closes the same way.
        myTreeView_Folder_Initialize(myTreeDisp, TreeView1.SelectedNode.IsExpanded)
        ' End tree Display ツリー表示終了
    End Sub
    ''' <summary>
    ''' Returns the path itself for an existing folder, the containing folder for an existing file
    ''' ("C:\a\b.txt" gives "C:\a"), and "" otherwise. Callers test against "" to decide whether a
    ''' path is usable.
    ''' </summary>
    Public Function myCheckExistFolder(myInputString As String) As String
        ' Returns nothing when there is no folder on the path.
        ' Start Check exist folder フォルダー存在確認開始
        If System.IO.Directory.Exists(myInputString) Then
            myCheckExistFolder = myInputString
        ElseIf File.Exists(myInputString) Then
            myCheckExistFolder = System.IO.Path.GetDirectoryName(myInputString)
        Else
            myCheckExistFolder = ""
        End If
    End Function

    Private Sub myButtonDisplayRefresh()

    End Sub
#End Region

#Region "MousePoints_Position"
    ''' <summary>
    ''' Converts the screen cursor position into the control's client coordinates and tests it
    ''' against the client rectangle. The result is True only while the pointer is over the client
    ''' area.
    ''' </summary>
    Private Function myControlMouseOn(myObject As Control) As Boolean
        ' Cursor position
        Dim myCursorPosition As New Point()
        ' Screen coordinates
        myCursorPosition = Control.MousePosition
        'Party coordinates 
        Dim myClientPosition As Point = myObject.PointToClient(myCursorPosition)
        myControlMouseOn = myObject.ClientRectangle.Contains(myClientPosition)
    End Function
#End Region

#Region "myRandomNumbers"
    <System.Diagnostics.DebuggerStepThrough()>
    Public Iterator Function GetUniqRandomNumbersEasy(rangeBegin As Integer, rangeEnd As Integer, count As Integer) As IEnumerable(Of Integer)
        Dim rand As Random = New Random()
        Dim [set] As HashSet(Of Integer) = New HashSet(Of Integer)()

        While [set].Count < count
            ' Random.Next excludes its upper bound, hence rangeEnd + 1 to make rangeEnd reachable.
            Dim item = rand.[Next](rangeBegin, rangeEnd + 1)

            ' HashSet.Add returns False for a value already drawn, so repeats are drawn again
            ' instead of yielded.
            If [set].Add(item) Then
                Yield item
            End If
        End While

    End Function
#End Region

#Region "folder_Size_get"
    ''' <summary>
    ''' Recursively adds up the byte lengths of all files under the folder.
    ''' </summary>
    Public Shared Function GetFolderSize(folder As DirectoryInfo) As Long

        Dim FolderSize As Long = 0

        Try
            Dim file As FileInfo

            For Each file In folder.GetFiles
                FolderSize += file.Length
            Next

            Dim subfolder As DirectoryInfo
            For Each subfolder In folder.GetDirectories
                ' Each subfolder is summed by its own call, so a failure there only zeroes that
                ' subfolder's share.
                FolderSize += GetFolderSize(subfolder)
            Next
            Return FolderSize
        Catch ex As Exception
            ' Any exception at this level, such as a denied listing, throws away the partial sum
            ' and reports 0 for this folder.
            Return 0
        End Try
    End Function
#End Region

#Region "myFormMain_Process"
    ''' <summary>
    ''' Applies Japanese texts for 0 and English texts for 1; any other value leaves the texts
    ''' unchanged. The column indexes match the numeric columns sorted in the SortCompare handlers:
    ''' file size is column 5, folder size is 4, folder file count is 5.
    ''' </summary>
    Private Sub myLanguageSet()

        Select Case myLanguageNo
            Case 0
                myButton_Restore.Text = "解除"
                myButton_Sort.Text = "並べ替え"
                myButton_Option.Text = "設定"
                myButton_Exit.Text = "終了"
                GroupBox_Language.Text = "言語"
                myDataGridView_File.Columns(2).HeaderText = "名前"
                myDataGridView_File.Columns(3).HeaderText = "更新日時"
                myDataGridView_File.Columns(4).HeaderText = "種類"
                myDataGridView_File.Columns(5).HeaderText = "サイズ"
                myDataGridView_Folder.Columns(2).HeaderText = "名前"
                myDataGridView_Folder.Columns(3).HeaderText = "更新日時"
                myDataGridView_Folder.Columns(4).HeaderText = "サイズ"
                myDataGridView_Folder.Columns(5).HeaderText = "ファイル数"
                myTabControl.TabPages(0).Text = "ファイル"
                myTabControl.TabPages(1).Text = "フォルダー"
            Case 1
                myButton_Restore.Text = "Restore"
                myButton_Sort.Text = "Sort"
                myButton_Option.Text = "Option"
                myButton_Exit.Text = "Exit"
                GroupBox_Language.Text = "Language"
                myDataGridView_File.Columns(2).HeaderText = "Name"
                myDataGridView_File.Columns(3).HeaderText = "Date modified"
                myDataGridView_File.Columns(4).HeaderText = "Type"
                myDataGridView_File.Columns(5).HeaderText = "Size"
                myDataGridView_Folder.Columns(2).HeaderText = "Name"
                myDataGridView_Folder.Columns(3).HeaderText = "Date modified"
                myDataGridView_Folder.Columns(4).HeaderText = "Size"
                myDataGridView_Folder.Columns(5).HeaderText = "Files"
                myTabControl.TabPages(0).Text = "Files"
                myTabControl.TabPages(1).Text = "Folders"

        End Select
    End Sub
    ''' <summary>
    ''' Maps the Font_Style setting text to a FontStyle, with unknown text falling back to Regular.
    ''' Each control gets the chosen family and style but keeps its own current size.
    ''' </summary>
    Private Sub myFontSet()

        If Font_Style = "Regular" Then
            myFontStyle = FontStyle.Regular
        ElseIf Font_Style = "Bold" Then
            myFontStyle = FontStyle.Bold
        ElseIf Font_Style = "Italic" Then
            myFontStyle = FontStyle.Italic
        ElseIf Font_Style = "Bold, Italic" Then
            ' The combined setting needs both flags ORed together.
            myFontStyle = FontStyle.Bold Or FontStyle.Italic
        Else
            myFontStyle = FontStyle.Regular
        End If

        myButton_Restore.Font = New Font(Font_Type, myButton_Restore.Font.Size, myFontStyle)
        myButton_Sort.Font = New Font(Font_Type, myButton_Sort.Font.Size, myFontStyle)
        myButton_Option.Font = New Font(Font_Type, myButton_Option.Font.Size, myFontStyle)
        myButton_Exit.Font = New Font(Font_Type, myButton_Exit.Font.Size, myFontStyle)
        GroupBox_Language.Font = New Font(Font_Type, GroupBox_Language.Font.Size, myFontStyle)
        RadioButton_Jpn.Font = New Font(Font_Type, RadioButton_Jpn.Font.Size, myFontStyle)
        RadioButton_Eng.Font = New Font(Font_Type, RadioButton_Eng.Font.Size, myFontStyle)
        TreeView1.Font = New Font(Font_Type, TreeView1.Font.Size, myFontStyle)
        myDataGridView_File.Font = New Font(Font_Type, myDataGridView_File.Font.Size, myFontStyle)
        myDataGridView_Folder.Font = New Font(Font_Type, myDataGridView_Folder.Font.Size, myFontStyle)
        myTabControl.Font = New Font(Font_Type, myTabControl.Font.Size, myFontStyle)

        myTabControl.Font = New Font(Font_Type, myTabControl.Font.Size, myFontStyle)

    End Sub
    ''' <summary>
    ''' Shows the option dialog modally. Only on OK are options re-read and applied, then language
    ''' and fonts refreshed, in that order.
    ''' </summary>
    Private Sub myOption()
        ' An exception from the dialog or from applying options is shown, and the form is still
        ' closed and disposed below.
        Try
            myFormOption.ShowDialog(Me)

            If myFormOption.DialogResult = DialogResult.OK Then
                myReadOptionValue()
                myChangemyFormMain()
                myLanguageSet()
                myFontSet()

            ElseIf myFormOption.DialogResult = DialogResult.Cancel Then
            End If

        Catch ex As Exception
            ' The exception's type and message are shown, and execution continues to the close
            ' below.
            MessageBox.Show(ex.GetType().ToString() + vbCrLf + ex.Message, "処理結果/Processing result")
        End Try

        ' Runs whether or not the dialog or the apply steps failed.
        myFormOption.Close()
        myFormOption.Dispose()


    End Sub
    ''' <summary>
    ''' Before the form closes, if the last-folder option is on, reloads the saved settings,
    ''' replaces Last_Open_Folder with myPlaceSort and writes them back. Failures while saving are
    ''' ignored so closing still goes ahead.
    ''' </summary>
    Private Sub myClose()
        Try
            If Last_Open_Folder_Switch Then
                myFormOption.mySettingGet()
                myFormOption.myOptionItem.Last_Open_Folder = myPlaceSort
                myFormOption.myXmlWriteSetting()
            End If

        Catch ex As Exception
        End Try
        ' 設定画面を見ていた場合にクローズする
        If My.Application.OpenForms("myFormOption") IsNot Nothing Then
            ' Closes the option form only if it is listed among the open forms.
            myFormOption.Close()
            myFormOption.Dispose()
        End If
        Me.Close()
        Me.Dispose()
    End Sub
#End Region

#Region "MouseWheel_Cntrol"
    ' Mouse over work select start  マウスオーバーワーク選択
    Private Sub myDataGridView_File_MouseOver(sender As Object, e As EventArgs) _
        Handles myDataGridView_File.MouseMove, myDataGridView_File.MouseHover
        ' Giving the grid focus on hover lets it receive mouse wheel messages without a click
        ' first.
        myDataGridView_File.Select()
    End Sub
    Private Sub myDataGridView_Folder_MouseOver(sender As Object, e As EventArgs) _
        Handles myDataGridView_Folder.MouseMove, myDataGridView_Folder.MouseHover
        myDataGridView_Folder.Select()
    End Sub
    Private Sub myDataGridView_MouseLeave(sender As Object, e As EventArgs) _
        Handles myDataGridView_File.MouseLeave, myDataGridView_Folder.MouseLeave
        ' Dropping focus when the pointer leaves returns wheel input to no particular control.
        Me.ActiveControl = Nothing
    End Sub
    ' Mouse wheel control Monitor 
    ' マウスホイールコントロールモニタ
    Private Sub myDataGridView_MouseWheel(sender As Object,
                                            e As MouseEventArgs) _
        Handles myDataGridView_File.MouseWheel, myDataGridView_Folder.MouseWheel
        ' Change font size  フォントサイズ変更
        Dim myMouseFontSize As Integer = myDataGridView_File.Font.Size
        ' Ctrl+wheel changes font size by 1 per event, between 8 and 24. One wheel notch reports a
        ' Delta of 120, so the 100 threshold catches a full notch and ignores smaller deltas.
        ' Without Ctrl nothing here changes and the grid scrolls as usual. Font.Size is a Single,
        ' rounded into the Integer above.
        If My.Computer.Keyboard.CtrlKeyDown Then
            If e.Delta >= 100 Then
                If myMouseFontSize < 24 Then myMouseFontSize += 1
            ElseIf e.Delta <= -100 Then
                If myMouseFontSize > 8 Then myMouseFontSize -= 1
            End If
            ' Both grids get the size read from the file grid, in Regular style, so they stay the
            ' same size.
            myDataGridView_File.Font = New Font(myDataGridView_File.Font.Name, myMouseFontSize, FontStyle.Regular)
            myDataGridView_Folder.Font = New Font(myDataGridView_Folder.Font.Name, myMouseFontSize, FontStyle.Regular)


        End If

    End Sub
#End Region

#Region "myFile_check"
    ''' <summary>
    ''' A finished sort on either grid reruns the header-sort steps for the current tab.
    ''' </summary>
    Private Sub myDataGridView_Sorted(sender As Object, e As EventArgs) Handles myDataGridView_File.Sorted, myDataGridView_Folder.Sorted
        myDataGridView_Header_Sort()
    End Sub
    ''' <summary>
    ''' Columns 0 and 5 of the file grid are compared as 64-bit integers, so "9" sorts before "10".
    ''' Other columns keep the grid's default comparison. Cells in these columns must hold
    ''' whole-number text for the parse to succeed.
    ''' </summary>
    Private Sub myDataGridView_File_SortNumber(sender As Object,
                                               e As DataGridViewSortCompareEventArgs) _
        Handles myDataGridView_File.SortCompare
        ' Sort numbers数をソート
        ' Apply only lengths
        ' 長さだけ適用 

        If e.Column.Index = 0 Or e.Column.Index = 5 Then
            e.SortResult = Int64.Parse(e.CellValue1).CompareTo(Int64.Parse(e.CellValue2))
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same numeric comparison for the folder grid, applied to columns 0, 4 and 5.
    ''' </summary>
    Private Sub myDataGridView_Folder_SortNumber(sender As Object,
                                               e As DataGridViewSortCompareEventArgs) _
        Handles myDataGridView_Folder.SortCompare
        ' Sort numbers数をソート
        ' Apply only lengths 長さだけ適用

        If e.Column.Index = 0 Or e.Column.Index = 4 Or e.Column.Index = 5 Then
            e.SortResult = Int64.Parse(e.CellValue1).CompareTo(Int64.Parse(e.CellValue2))
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A header click on a grid whose data has no items clears that tab's working data. When items
    ''' exist the click does nothing here, and sorting goes through the Sorted event.
    ''' </summary>
    Private Sub myDataGridView_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles myDataGridView_File.ColumnHeaderMouseClick, myDataGridView_Folder.ColumnHeaderMouseClick
        ' Check the number of data file data
        ' データファイルデータ数のチェック
        Select Case myTabControl.SelectedIndex
            Case 0
                If Not myDataGridView_FileInfo.ItemTotal = 0 Then Exit Sub
                ' Clear the file work
                ' ファイルワーク クリア
                myClearFile()
            Case 1
                If Not myDataGridView_FolderInfo.ItemTotal = 0 Then Exit Sub
                ' Clear the folder work
                ' フォルダーワーク クリア
                myClearFolder()
            Case Else
                MessageBox.Show("内部エラー/Internal error")
        End Select

    End Sub
#End Region

#Region "myFormMain_event"
    ''' <summary>
    ''' Pointer position at the last press, relative to whichever listed control was pressed.
    ''' </summary>
    Private mousePoint As New Point
    Private Sub myFormMain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles ToolStripProgressBar1.MouseDown, Panel2.MouseDown, ToolStripStatusLabel1.MouseDown, StatusStrip1.MouseDown, Panel1.MouseDown, GroupBox_Language.MouseDown
        mousePoint = e.Location
    End Sub
    ' Start Move form フォーム移動開始
    Private Sub myFormMain_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles ToolStripProgressBar1.MouseMove, Panel2.MouseMove, ToolStripStatusLabel1.MouseMove, StatusStrip1.MouseMove, Panel1.MouseMove, GroupBox_Language.MouseMove
        ' Dragging with the left button moves the form by the offset from the press point.
        ' Pressing at (10, 5) and moving to (25, 5) shifts the form 15 pixels right. Because the
        ' control moves with the form, the next offset is measured from the same point again.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Left = Me.Left + (e.X - mousePoint.X)
            Me.Top = Me.Top + (e.Y - mousePoint.Y)
        End If
    End Sub
    ' Mouse over work select start  マウスオーバーワーク選択
    Private Sub TreeView1_MouseOver(sender As Object, e As EventArgs) Handles TreeView1.MouseMove, TreeView1.MouseHover
        ' Same hover-focus behaviour as the grids, so the tree gets wheel input.
        TreeView1.Select()
    End Sub
    Private Sub TreeView1_MouseLeave(sender As Object, e As EventArgs) Handles TreeView1.MouseLeave
        Me.ActiveControl = Nothing
    End Sub
    ' Mouse wheel control Monitor 
    ' マウスホイールコントロールモニタ
    Private Sub TreeView1_MouseWheel(sender As Object,
                                         e As MouseEventArgs) _
                                     Handles TreeView1.MouseWheel

        ' Change font size  フォントサイズ変更
        Dim myMouseFontSize As Integer = TreeView1.Font.Size

        ' Same Ctrl+wheel sizing as the grids, within 8 to 24.
        If My.Computer.Keyboard.CtrlKeyDown Then
            If e.Delta >= 100 Then
                If myMouseFontSize < 24 Then myMouseFontSize += 1
            ElseIf e.Delta <= -100 Then
                If myMouseFontSize > 8 Then myMouseFontSize -= 1
            End If
            ' Below 16 points the 16-pixel icon list is used; from 16 up, the 32-pixel list.
            If myMouseFontSize < 16 Then
                TreeView1.ImageList = ImageList_16px
            Else
                TreeView1.ImageList = ImageList_32px
            End If
            TreeView1.Font = New Font(TreeView1.Font.Name, myMouseFontSize, FontStyle.Regular)

        End If
    End Sub
    Private Sub TreeView1_BeforeSelect() Handles TreeView1.BeforeSelect
    End Sub
    ''' <summary>
    ''' After a node is selected, builds myPlaceSort from the node path, then loads the file and
    ''' folder data, or rebuilds the tree if the path no longer exists.
    ''' </summary>
    Private Sub TreeView1_CheckNowNode(sender As Object, e As EventArgs) Handles TreeView1.AfterSelect
        ' ツリー選択後
        ' After tree selection 
        Try
            Dim myNode As TreeNode = TreeView1.SelectedNode

            ' Exception processing for physical drives 
            ' 物理ドライブ用の例外処理
            If myNode.Level = 0 Then
                ' Physical drive サイド ドライブ
                ' Not Considered in  UNC Path
                ' UNCは　考慮しない
                myPlaceSort = TreeView1.SelectedNode.FullPath & "\"
            Else
                ' Directory　Name
                myPlaceSort = TreeView1.SelectedNode.FullPath
            End If
            ' A folder that is gone means the tree is stale, so it is rebuilt instead of loading
            ' data.
            If myCheckExistFolder(myPlaceSort) <> "" Then
                myFileData_Get()
                myFolderData_Get()
            Else
                myTreeView1_DriveRefresh()
            End If


        Catch ex As Exception
            ' Any exception ends the handler before the progress bar and status label are touched.
            Exit Sub
        End Try

        ' Resets the progress bar to empty and shows the current path in the status label.
        ToolStripProgressBar1.Style = ProgressBarStyle.Continuous
        ToolStripProgressBar1.Value = 0
        ToolStripStatusLabel1.Text = myPlaceSort
    End Sub
    Private Sub TreeView1_BeforeCollapse() Handles TreeView1.BeforeCollapse
    End Sub
    ''' <summary>
    ''' Fills a node's children on demand. Clearing first removes the "dummy" placeholder and any
    ''' older children, so re-expanding always reflects the disk as it is now.
    ''' </summary>
    Private Sub Before_Expand(sender As Object, e As TreeViewCancelEventArgs) _
        Handles TreeView1.BeforeExpand

        Dim myNode As TreeNode = e.Node
        'Existing nodes Delete 既存のNodesを削除
        myNode.Nodes.Clear()
        Dim di As DirectoryInfo
        ' Root node text is like "C:", so "\" is added to name that drive's root directory.
        If myNode.Level = 0 Then
            'Physical drive サイド ドライブ
            di = New System.IO.DirectoryInfo(myNode.FullPath & "\")
        Else
            ' Directory　Name
            di = New System.IO.DirectoryInfo(myNode.FullPath)
        End If


        ' A missing folder means the tree is stale, so it is rebuilt instead.
        If di.Exists = True Then
            Dim didall As IEnumerable(Of DirectoryInfo) =
                    di.GetDirectories("*", IO.SearchOption.TopDirectoryOnly)
            Dim didsub As DirectoryInfo
            Dim mnode2 As TreeNode
            ' Hidden folders are listed only when Hidden_FilesFolders_Recognize is on; folders
            ' with the System attribute are always skipped.
            For Each didsub In didall

                ' 隠しファイルの認識
                ' ファイル属性でシステムかどうか確認する
                If ((didsub.Attributes And System.IO.FileAttributes.Hidden) = 0 _
                    Or Hidden_FilesFolders_Recognize) _
                    And (didsub.Attributes And System.IO.FileAttributes.System) = 0 Then
                    ' The node is added before its subfolders are read. If that read fails, for
                    ' example when access is denied, the node stays but has no expand marker.
                    Try
                        ' Overwrites the diagnostic text with the folder currently being added.
                        myMessageTemp = "Before_Expand / ツリービュー" & vbNewLine & "di.Name =" & didsub.Name.ToString _
                            & vbNewLine & "di.FullName =" & didsub.FullName.ToString
                        mnode2 = myNode.Nodes.Add(didsub.Name)
                        mnode2.ImageIndex = 0
                        mnode2.SelectedImageIndex = 1

                        Dim mySubDirectories As DirectoryInfo()
                        ' Only whether any subfolder exists matters here; the subfolders
                        ' themselves are listed when this node is expanded.
                        mySubDirectories = didsub.GetDirectories()
                        ' Check if there is a child folder 子フォルダーの有無判定
                        If mySubDirectories.Length > 0 Then
                            ' If child folder is present, add dummy
                            ' 子フォルダーが有る場合　ダミー
                            mnode2.Nodes.Add("dummy")
                        End If

                    Catch ex As Exception

                    End Try
                End If
            Next

        Else
            myTreeView1_DriveRefresh()

        End If
        ToolStripProgressBar1.Style = ProgressBarStyle.Continuous
        ToolStripProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Resets the progress bar to an empty continuous bar; no Handles clause connects it here.
    ''' </summary>
    Private Sub TreeView1_Invalidated()
        ToolStripProgressBar1.Style = ProgressBarStyle.Continuous
        ToolStripProgressBar1.Value = 0
    End Sub
#End Region

#Region "myGroupBox_MouseAction_JPN_ENG"

    ''' <summary>
    ''' Each radio change maps the checked button to a language number, with 0 (Japanese) when
    ''' neither is checked, then reapplies all texts.
    ''' </summary>
    Private Sub Language() Handles RadioButton_Jpn.CheckedChanged, RadioButton_Eng.CheckedChanged
        ' RadioButton Language ＲＢ　言語
        If RadioButton_Jpn.Checked Then
            myLanguageNo = 0

        ElseIf RadioButton_Eng.Checked Then
            myLanguageNo = 1
        Else
            myLanguageNo = 0
        End If
        myLanguageSet()

    End Sub

#End Region

#Region "Formsize_change_object"
    Private Sub SplitContainer1_SplitterMoving(sender As Object, e As EventArgs) _
        Handles SplitContainer1.SplitterMoving

    End Sub
    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As EventArgs) _
        Handles SplitContainer1.SplitterMoved

    End Sub
    ''' <summary>
    ''' When the form is not minimized and the two panels together are wider than the container,
    ''' moves the splitter so Panel2 keeps its width. With a container of 800, Panel2 of 300 and
    ''' Panel1 of 550, the sum of 850 is too wide and the distance becomes 500. Panel widths are
    ''' recorded in myMessageTemp, with " / error" added when a correction happens.
    ''' </summary>
    Private Sub FormSize(sender As Object, e As EventArgs)
        myMessageTemp = SplitContainer1.Panel1.Width.ToString & " / " _
        & SplitContainer1.Panel2.Width.ToString & " / " _
        & SplitContainer1.Width.ToString & " / SpliterDinstance " _
        & SplitContainer1.SplitterDistance.ToString
        If Not Me.WindowState = FormWindowState.Minimized Then
            If SplitContainer1.Panel1.Width + SplitContainer1.Panel2.Width >
            SplitContainer1.Width Then
                SplitContainer1.SplitterDistance =
        SplitContainer1.Width - SplitContainer1.Panel2.Width   ' 幅をボツ指定
                myMessageTemp += " / error"
            End If
        End If

    End Sub
#End Region

#Region "pick_up_directton_off_new_device"
    ''' <summary>
    ''' Base processing runs first so the form handles every message normally. On WM_DEVICECHANGE
    ''' the LParam is read as a DEV_BROADCAST_VOLUME, and for volumes the changed drive letter is
    ''' worked out. The tree is then rebuilt after every device-change message, whatever its kind.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)

        ' Monitor messages メッセージをモニター 
        Select Case m.Msg
            Case WM_DEVICECHANGE
                Dim dbv1 As New DEV_BROADCAST_VOLUME
                Dim s As String
                ' Copies the unmanaged broadcast structure at LParam into a managed value.
                dbv1 = DirectCast(Marshal.PtrToStructure(m.LParam, GetType(DEV_BROADCAST_VOLUME)), DEV_BROADCAST_VOLUME)

                ' For a volume, dbcv_unitmask holds drive-letter bits.
                If dbv1.dbcv_devicetype = DBT_DEVICETYPE.DBT_DEVICETYPE_VOLUME Then  ' Start Volume Content デバイスがボリュームの内容

                    s = "" ' Drive name  ドライブ名
                    s = getDriveString(CInt(dbv1.dbcv_unitmask))
                    ' Arrival and removal are told apart here, but neither branch acts, and the
                    ' refresh below covers both.
                    Select Case m.WParam.ToInt32()   ' message division メッセージ区分   

                        Case DBT.DBT_DEVICEARRIVAL  ' Device arrival デバイス接続 

                        Case DBT.DBT_DEVICEREMOVECOMPLETE  ' Device removal デバイス取り外し 
                        Case Else

                    End Select
                End If

                ' Rebuilds the tree so drives that appeared or vanished are shown.
                myTreeView1_DriveRefresh()
            Case WM_HSCROLL ' 横スクロール

            Case WM_VSCROLL ' 縦スクロール

            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Returns the letter of the lowest set bit in a drive mask, with bit 0 as "A". For mask 4
    ''' (binary 100) the loop shifts twice, cnt becomes 2, and "C" is returned. A mask with none of
    ''' the low 26 bits set runs cnt to 26 and returns "". Only the letter is returned, with no
    ''' colon.
    ''' </summary>
    Private Function getDriveString(lParam As Integer) As String
        ' DeviceName return ドライブ名を返す

        ' get drive name  ドライブ名取得

        Dim ans As String = ""

        Dim cnt As Integer = 0  ' Count ドライブ名
        ' Limitation of number of Windows 26 logical drives per Windows 
        ' Windowsの論理ドライブ数は１台につき２６まで限定
        ' Drive name A:-Z: ドライブ名 A:-Z:
        Do  ' Monitor bit setting 変更ビットをモニター
            ' A nonzero And result counts as True, so the loop stops at the first set bit.
            If (lParam And 1) Then
                Exit Do
            End If

            ' Each shift moves the next drive's bit into position 0 while cnt counts letters.
            lParam = lParam >> 1

            cnt += 1

        Loop While cnt <= 25

        If cnt >= 26 Then
            ''  Error エラー 26ドライブは超えない
        Else


            ' &H41 is the code of "A", so adding cnt gives the matching drive letter.
            ans = Chr(&H41 + cnt)       ' A Start from ドライブ名 A 始まり         
        End If
        Return ans
    End Function
#End Region

#Region "myControl_HScrollBar_OnOff"
    Private Sub myControl_HScrollBar_OnOff(e As Control, mySwitch As Boolean)
        ' Shows (True) or hides (False) the horizontal scroll bar of the control's window through
        ' its handle.
        ShowScrollBar(
        e.Handle,
        SB.SB_HORZ,          ' 水平スクロールバーを対象
        mySwitch)   ' True = 表示, False = 非表示
    End Sub

#End Region

#Region "myButton_control"
    ''' <summary>
    ''' Restores either the file or the folder order, depending on the tab in front.
    ''' </summary>
    Private Sub myButton_Restore_Click(sender As Object, e As EventArgs) Handles myButton_Restore.Click
        ' The tab control to be referred to タブコントロール参照
        Select Case myTabControl.SelectedIndex
            Case 0
                ' File ファイル
                myRestoreFile()
            Case 1
                ' Folder フォルダー
                myRestoreFolder()
            Case Else
                MessageBox.Show("内部エラー/Internal error")
        End Select

    End Sub
    ''' <summary>
    ''' Sorting is offered only on FAT12, FAT16, FAT32 and exFAT drives, the formats also marked
    ''' blue in the tree. Other drives get a refusal naming their format, the data is reloaded, and
    ''' the method returns.
    ''' </summary>
    Private Sub myButton_Sort_Click(sender As Object, e As EventArgs) Handles myButton_Sort.Click
        'drive process  ドライブ処理
        Dim di As New System.IO.DriveInfo(System.IO.Path.GetPathRoot(myPlaceSort))

        ' The drive comes from the root of myPlaceSort, so the check follows the folder chosen in
        ' the tree.
        If di.DriveFormat = "FAT12" _
            Or di.DriveFormat = "FAT16" _
            Or di.DriveFormat = "FAT32" _
            Or di.DriveFormat = "exFAT" Then
            ' Title message タイトルメッセージ
            Dim myTitle As String

            Select Case myLanguageNo

                Case 0
                    myMessageTemp = "並べ替えを実行しますか"
                    myTitle = "確認"
                Case 1
                    myMessageTemp = "Do you want to sort?"
                    myTitle = "Confirmation"
                Case Else
                    myMessageTemp = "Do you want to sort?"
                    myTitle = "Confirmation"
            End Select
            ' メッセージBOX 表示結果　Result 
            Dim result As DialogResult = MessageBox.Show(Me,
                                  myMessageTemp,
                                  myTitle,
                                  MessageBoxButtons.OKCancel,
                                  MessageBoxIcon.None,
                                  MessageBoxDefaultButton.Button2)

            ' Cancel is the default button (Button2), so pressing Enter on the prompt does not
            ' sort.
            If result = DialogResult.Cancel Then
                ' Cancel キャンセル
                Exit Sub
            End If


        Else
            ' Message  表示メッセージ
            Dim myMessage As String
            ' Title message タイトルメッセージ
            Dim myTitle As String

            Select Case myLanguageNo

                Case 0
                    myMessageTemp = "ファイルシステム : "
                    myMessage = "申し訳ありませんが、並べ替えは出来ません。"
                    myTitle = "確認"
                Case 1
                    myMessageTemp = "File system : "
                    myMessage = "I'm sorry, I can not sort it."
                    myTitle = "Confirmation"
                Case Else
                    myMessageTemp = "File system : "
                    myMessage = "I'm sorry, I can not sort it."
                    myTitle = "Confirmation"
            End Select
            ' メッセージBOX 表示結果　Result 
            Dim result As DialogResult = MessageBox.Show(Me,
                                   myMessageTemp + di.DriveFormat.ToString + vbNewLine _
                                   + myMessage,
                                  myTitle,
                                  MessageBoxButtons.OK,
                                  MessageBoxIcon.Exclamation)
            ' After the refusal both grids are reloaded from the current folder before returning.
            myFileData_Get()
            myFolderData_Get()
            Exit Sub
        End If

        ' The tab control to be referred to タブコントロール参照
        Select Case myTabControl.SelectedIndex
            ' Sorts the files or the folders, following the tab in front.
            Case 0
                ' File ファイル
                mySortFile()
            Case 1
                ' Folder フォルダー
                mySortFolder()
            Case Else
                MessageBox.Show("内部エラー/Internal error")
        End Select

    End Sub
    Private Sub myButton_Option_Click(sender As Object, e As EventArgs) Handles myButton_Option.Click
        myOption()
    End Sub
    Private Sub myButton_Exit_Click(sender As Object, e As EventArgs) Handles myButton_Exit.Click
        myClose()
    End Sub
    ''' <summary>
    ''' Sends WM_SETREDRAW with a zero wParam, which stops the control repainting. Redrawing stays
    ''' off until WM_SETREDRAW with a nonzero wParam is sent to the same handle.
    ''' </summary>
    Public Shared Sub BeginControlUpdate(ByVal control As Control)
        SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

#End Region

End Class
