' Keeps the file and folder grids of the main form in step with the arrays behind them, and lets
' the user move the selected rows up or down one place at a time. myGetFolderInfoCheck lists the
' subfolders of myPlaceSort into myFolderInfoCheck, and the _Set methods fill a grid from
' myFilesInfo or myFolderInfo and start the Sort copy in that same order. Each move first reads
' the grid's current order and selection into the Sort array. It then swaps the selected entries
' there, rebuilds the grid from that array, reapplies the selection and scrolls so the moved block
' stays in view. Holding the Up or Down button repeats the move, first after a 500 ms pause and
' then every 100 ms until release. Column 0 of each grid holds the entry's SerialNo, which must
' equal its index in myFilesInfo or myFolderInfo for that read-back to find the right entry.
Imports System.IO

Partial Public Class myFormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True from the first move of a press until MouseUp; it decides whether the repeat timer
    ''' starts after the first wait, and it blocks a second first move while set.
    ''' </summary>
    Dim myTimerContinue As Boolean

    '連続の上下動作を一時停止させる時間
    Dim myUpDownRepeat_1stTimer As Integer = 500
    ''' <summary>
    ''' Interval in milliseconds given to Timer1 or Timer2, so a held button moves the selection
    ''' about ten places per second once repeating.
    ''' </summary>
    Dim myUpDownRepeat_2ndTimer As Integer = 100

    ''' <summary>
    ''' Holding slots used to swap two neighbouring entries of myFilesInfoSort and myFolderInfoSort;
    ''' their values between calls mean nothing.
    ''' </summary>
    Dim myFilesInfoSortTemp As DBfield
    Dim myFolderInfoSortTemp As DBfield

    ''' <summary>
    ''' Snapshot filled by myDataGridView_FileInfo_Get: the row count, the selected count and the
    ''' lowest and highest selected row index; the folder one below plays the same part for the
    ''' folder grid.
    ''' </summary>
    Dim myDataGridView_FileInfo As DataGridView_field
    Dim myDataGridView_FolderInfo As DataGridView_field

    ''' <summary>
    ''' Makes two passes over the immediate subfolders of myPlaceSort: the first counts them by
    ''' attribute to size myFolderInfoCheck, the second fills it. System folders are always left
    ''' out, and hidden ones are kept only when Hidden_FilesFolders_Recognize is True.
    ''' </summary>
    Private Sub myGetFolderInfoCheck()

        ' Discards the previous listing before anything is read, so a failure in GetDirectories
        ' leaves a one-slot array rather than old entries.
        ReDim myFolderInfoCheck(0)

        Dim myCountI As Integer
        Dim myExclusionFolder_System As Integer
        Dim myExclusionFolder_Hidden As Integer
        Dim myExclusionFolder_Normal As Integer

        Dim myListFolder_input As IEnumerable(Of String) = Directory.GetDirectories(myPlaceSort, "*", SearchOption.TopDirectoryOnly)

        myExclusionFolder_System = 0
        myExclusionFolder_Hidden = 0
        myExclusionFolder_Normal = 0


        ' Three disjoint counts: system (hidden or not), hidden but not system, and neither.
        For Each myFolderName As String In myListFolder_input
            Dim myDirInfo = New System.IO.DirectoryInfo(myFolderName)

            If (myDirInfo.Attributes And FileAttributes.System) = FileAttributes.System Then
                myExclusionFolder_System += 1
            End If

            If (myDirInfo.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden And (myDirInfo.Attributes And FileAttributes.System) <> FileAttributes.System Then
                myExclusionFolder_Hidden += 1
            End If

            If (myDirInfo.Attributes And FileAttributes.Hidden) <> FileAttributes.Hidden And (myDirInfo.Attributes And FileAttributes.System) <> FileAttributes.System Then
                myExclusionFolder_Normal += 1
            End If

        Next

        ' ReDim takes the upper bound, hence the -1. Example: 5 folders with 1 system and 1 hidden
        ' give ReDim(3), four slots, when hidden ones are recognized, and ReDim(2), three slots,
        ' when not; no folders give ReDim(-1), an empty array.
        If Hidden_FilesFolders_Recognize = True Then
            ReDim myFolderInfoCheck(myListFolder_input.Count - myExclusionFolder_System - 1)
        Else
            ReDim myFolderInfoCheck(myListFolder_input.Count - myExclusionFolder_System - myExclusionFolder_Hidden - 1)
        End If

        ' Starts at -1 so the first kept folder lands at index 0; SerialNo is set to that same
        ' index.
        myCountI = -1
        myMessageTemp = "Folder List" & vbCrLf & vbCrLf
        For Each myFolderName As String In myListFolder_input

            Dim myDirInfo = New System.IO.DirectoryInfo(myFolderName)

            ' Same filter the sizing used, so the number of kept folders matches the array length.
            If (myDirInfo.Attributes And FileAttributes.System) <> FileAttributes.System And ((myDirInfo.Attributes And FileAttributes.Hidden) <> FileAttributes.Hidden Or Hidden_FilesFolders_Recognize = True) Then

                myCountI += 1
                myFolderInfoCheck(myCountI).SerialNo = myCountI
                myFolderInfoCheck(myCountI).FullPath = myFolderName
                ' Path holds the folder being listed, FullPath the subfolder itself.
                myFolderInfoCheck(myCountI).Path = myPlaceSort

                myFolderInfoCheck(myCountI).FolderName = Path.GetFileName(myFolderName)
                myFolderInfoCheck(myCountI).DateTime_CR = myDirInfo.CreationTime
                myFolderInfoCheck(myCountI).DateTime_LW = myDirInfo.LastWriteTime
                myFolderInfoCheck(myCountI).DateTime_LA = myDirInfo.LastAccessTime

            End If

        Next

    End Sub
    ''' <summary>
    ''' Fills the file grid from myFilesInfo in array order, then makes myFilesInfoSort a clone of
    ''' it, so row i, myFilesInfoSort(i) and myFilesInfo(i) start out as the same entry.
    ''' </summary>
    Private Sub myDataGridView_File_Set()

        Dim mySortStatus As SortOrder = myDataGridView_File.SortOrder

        myDataGridView_File.Rows.Clear()

        ' The arrow on the previously sorted column is set to none because the rows about to be
        ' added follow array order, not that sort.
        If mySortStatus <> SortOrder.None Then
            myDataGridView_File.SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
        End If

        Dim myCountI As Integer
        Dim myMax As Integer = 0
        Dim myMin As Integer = 0

        myMin = 0
        myMax = myFilesInfo.Length - 1


        For myCountI = myMin To myMax

            ' Column 0 is SerialNo as text, which the Sort_Get methods parse back into an index;
            ' column 1 is the 1-based position shown to the user.
            myDataGridView_File.Rows.Add(myFilesInfo(myCountI).SerialNo.ToString, myCountI + 1, myFilesInfo(myCountI).FileName, myFilesInfo(myCountI).DateTime_LW, myFilesInfo(myCountI).Extension, myFilesInfo(myCountI).FileSize_kb)
            myDataGridView_File.Rows(myCountI).Selected = False
        Next

        ' Only the first row ends up selected, so a move right after loading acts on row 0.
        If myDataGridView_File.RowCount <> 0 Then
            myDataGridView_File.Rows(0).Selected = True
        End If

        ' The ReDim is replaced at once by the clone; as a separate array, myFilesInfoSort can be
        ' reordered by swaps without reordering myFilesInfo.
        ReDim myFilesInfoSort(0)
        myFilesInfoSort = CType(myFilesInfo.Clone, DBfield())

    End Sub

    ''' <summary>
    ''' Folder-grid counterpart of myDataGridView_File_Set, with folder size and file count in the
    ''' last two columns.
    ''' </summary>
    Private Sub myDataGridView_Folder_Set()

        Dim mySortStatus As SortOrder = myDataGridView_Folder.SortOrder

        myDataGridView_Folder.Rows.Clear()

        If mySortStatus <> SortOrder.None Then
            myDataGridView_Folder.SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
        End If

        Dim myCountI As Integer
        Dim myMax As Integer = 0
        Dim myMin As Integer = 0

        myMin = 0
        myMax = myFolderInfo.Length - 1

        For myCountI = myMin To myMax

            myDataGridView_Folder.Rows.Add(myFolderInfo(myCountI).SerialNo.ToString, myCountI + 1, myFolderInfo(myCountI).FolderName, myFolderInfo(myCountI).DateTime_LW, myFolderInfo(myCountI).FolderSize_kb, myFolderInfo(myCountI).CountFiles)

            myDataGridView_Folder.Rows(myCountI).Selected = False
        Next

        If myDataGridView_Folder.RowCount <> 0 Then
            myDataGridView_Folder.Rows(0).Selected = True
        End If

        ReDim myFolderInfoSort(0)

        myFolderInfoSort = CType(myFolderInfo.Clone, DBfield())

    End Sub
    ''' <summary>
    ''' Rebuilds the file grid from myFilesInfoSort after a move; the loop bound comes from
    ''' myFilesInfo, so both arrays must have the same length. Column 1 is renumbered by position,
    ''' while column 0 keeps each entry's SerialNo; selection and scrolling are left to the caller.
    ''' </summary>
    Private Sub myDataGridView_FileSort_Set()

        myDataGridView_File.Rows.Clear()

        Dim myCountI As Integer
        Dim myMax As Integer = 0
        Dim myMin As Integer = 0

        myMin = 0
        myMax = myFilesInfo.Length - 1

        For myCountI = myMin To myMax

            myDataGridView_File.Rows.Add(myFilesInfoSort(myCountI).SerialNo.ToString, myCountI + 1, myFilesInfoSort(myCountI).FileName, myFilesInfoSort(myCountI).DateTime_LW, myFilesInfoSort(myCountI).Extension, myFilesInfoSort(myCountI).FileSize_kb)

        Next

    End Sub

    ''' <summary>
    ''' Folder counterpart of myDataGridView_FileSort_Set, reading myFolderInfoSort.
    ''' </summary>
    Private Sub myDataGridView_FolderSort_Set()

        myDataGridView_Folder.Rows.Clear()

        Dim myCountI As Integer
        Dim myMax As Integer = 0
        Dim myMin As Integer = 0

        myMin = 0
        myMax = myFolderInfo.Length - 1

        For myCountI = myMin To myMax

            myDataGridView_Folder.Rows.Add(myFolderInfoSort(myCountI).SerialNo.ToString, myCountI + 1, myFolderInfoSort(myCountI).FolderName, myFolderInfoSort(myCountI).DateTime_LW, myFolderInfoSort(myCountI).FolderSize_kb, myFolderInfoSort(myCountI).CountFiles)

        Next

    End Sub
    ''' <summary>
    ''' Reapplies selection after a rebuild from the ItemSelect flags, which moved with their
    ''' entries during the swap, so the moved rows stay selected at their new positions.
    ''' </summary>
    Private Sub myDataGridView_File_Select_Update()

        Dim myCountI As Integer
        Dim myMessageTemp As String

        For myCountI = 0 To myDataGridView_File.RowCount - 1

            myMessageTemp = "myCountI = " & myCountI _
                            & vbCrLf & "myFilesInfoSort(myCountI).SerialNo = " & myFilesInfoSort(myCountI).SerialNo _
                            & vbCrLf & "myFilesInfoSort(myCountI).FileName = " & myFilesInfoSort(myCountI).FileName _
                            & vbCrLf & "myFilesInfoSort(myCountI).ItemSelect = " & myFilesInfoSort(myCountI).ItemSelect.ToString

            If myFilesInfoSort(myCountI).ItemSelect = True Then
                myDataGridView_File.Rows(myCountI).Selected = True
            Else
                myDataGridView_File.Rows(myCountI).Selected = False
            End If

        Next

    End Sub
    ''' <summary>
    ''' Folder counterpart of myDataGridView_File_Select_Update.
    ''' </summary>
    Private Sub myDataGridView_Folder_Select_Update()

        Dim myCountI As Integer
        Dim myMessageTemp As String

        For myCountI = 0 To myDataGridView_Folder.RowCount - 1

            myMessageTemp = "myCountI = " & myCountI _
                            & vbCrLf & "myFolderInfoSort(myCountI).SerialNo = " & myFolderInfoSort(myCountI).SerialNo _
                            & vbCrLf & "myFolderInfoSort(myCountI).FileName = " & myFolderInfoSort(myCountI).FolderName _
                            & vbCrLf & "myFolderInfoSort(myCountI).ItemSelect = " & myFolderInfoSort(myCountI).ItemSelect.ToString

            If myFolderInfoSort(myCountI).ItemSelect = True Then
                myDataGridView_Folder.Rows(myCountI).Selected = True
            Else
                myDataGridView_Folder.Rows(myCountI).Selected = False
            End If

        Next

    End Sub
    ''' <summary>
    ''' Copies the file grid's selection, row by row, into the ItemSelect flags of myFilesInfoSort
    ''' and records the lowest and highest selected index. It assumes myFilesInfoSort already
    ''' matches the grid order, which is why callers run myDataGridView_FileSort_Get first.
    ''' </summary>
    Private Sub myDataGridView_FileInfo_Get()
        Dim myCountI As Integer
        Dim myItemSelectIndex As New List(Of Integer)

        myDataGridView_FileInfo.ItemTotal = myDataGridView_File.RowCount
        myDataGridView_FileInfo.ItemSelectTotal = myDataGridView_File.SelectedRows.Count
        myItemSelectIndex.Clear()

        ' With no rows it returns before the loop, leaving ItemIndexFirst and ItemIndexLast at
        ' their earlier values; callers test ItemTotal first.
        If myDataGridView_FileInfo.ItemTotal = 0 Then
            Exit Sub
        End If

        For myCountI = 0 To myDataGridView_FileInfo.ItemTotal - 1

            If myDataGridView_File.Rows(myCountI).Selected Then
                myFilesInfoSort(myCountI).ItemSelect = True

                myItemSelectIndex.Add(myCountI)

            Else
                myFilesInfoSort(myCountI).ItemSelect = False

            End If

        Next

        ' Example: rows 2 and 5 selected give First 2 and Last 5. If rows exist but none is
        ' selected, Min on the empty list throws InvalidOperationException, which the Catch in the
        ' move methods turns into the message box.
        myDataGridView_FileInfo.ItemIndexFirst = myItemSelectIndex.Min()
        myDataGridView_FileInfo.ItemIndexLast = myItemSelectIndex.Max()

    End Sub

    ''' <summary>
    ''' Folder counterpart of myDataGridView_FileInfo_Get, filling myDataGridView_FolderInfo and the
    ''' flags of myFolderInfoSort.
    ''' </summary>
    Private Sub myDataGridView_FolderInfo_Get()

        Dim myCountI As Integer
        Dim myItemSelectIndex As New List(Of Integer)

        myDataGridView_FolderInfo.ItemTotal = myDataGridView_Folder.RowCount
        myDataGridView_FolderInfo.ItemSelectTotal = myDataGridView_Folder.SelectedRows.Count
        myItemSelectIndex.Clear()

        If myDataGridView_FolderInfo.ItemTotal = 0 Then
            Exit Sub
        End If

        For myCountI = 0 To myDataGridView_FolderInfo.ItemTotal - 1

            If myDataGridView_Folder.Rows(myCountI).Selected Then

                myFolderInfoSort(myCountI).ItemSelect = True
                myItemSelectIndex.Add(myCountI)

            Else
                myFolderInfoSort(myCountI).ItemSelect = False

            End If

        Next

        myDataGridView_FolderInfo.ItemIndexFirst = myItemSelectIndex.Min()
        myDataGridView_FolderInfo.ItemIndexLast = myItemSelectIndex.Max()

    End Sub
    ''' <summary>
    ''' Makes myFilesInfoSort follow whatever order the grid shows now, including one from a
    ''' column-header sort, by parsing SerialNo from column 0 and copying that entry of myFilesInfo.
    ''' Example: if row 0 shows SerialNo 3, myFilesInfoSort(0) becomes myFilesInfo(3). Each copy
    ''' brings ItemSelect from myFilesInfo, so the selection must be read again afterwards.
    ''' </summary>
    Private Sub myDataGridView_FileSort_Get()

        If myDataGridView_File.RowCount = 0 Then
            Exit Sub
        End If

        Dim myCountI As Integer
        Dim myCountJ As Integer

        For myCountI = 0 To myDataGridView_File.RowCount - 1
            myCountJ = CInt(myDataGridView_File.Rows(myCountI).Cells(0).Value.ToString)
            myFilesInfoSort(myCountI) = myFilesInfo(myCountJ)
        Next

    End Sub

    ''' <summary>
    ''' Folder counterpart of myDataGridView_FileSort_Get, indexing myFolderInfo by the SerialNo in
    ''' column 0.
    ''' </summary>
    Private Sub myDataGridView_FolderSort_Get()

        If myDataGridView_Folder.RowCount = 0 Then
            Exit Sub
        End If
        Dim myCountI As Integer
        Dim myCountJ As Integer

        For myCountI = 0 To myDataGridView_Folder.RowCount - 1
            myCountJ = CInt(myDataGridView_Folder.Rows(myCountI).Cells(0).Value.ToString)
            myFolderInfoSort(myCountI) = myFolderInfo(myCountJ)
        Next
    End Sub
    ''' <summary>
    ''' Moves once on press, then waits myUpDownRepeat_1stTimer ms while still pumping messages, so
    ''' a MouseUp can clear myTimerContinue. If the button is still held after the wait, Timer1
    ''' takes over at myUpDownRepeat_2ndTimer ms. Example: a 200 ms click gives one move; a
    ''' one-second hold gives one move, then about five more from Timer1.
    ''' </summary>
    Private Sub myButton_Up_MouseDown(sender As Object, e As System.EventArgs) Handles myButton_Up.MouseDown
        Dim Break As Boolean = False

        ' Break is always False here; the first move happens only if no repeat is running and
        ' myControlMouseOn returns True for the button.
        If Break = False And myTimerContinue = False And myControlMouseOn(myButton_Up) = True Then
            myDataGridViewItemUp()
            myTimerContinue = True
        End If

        If Break = False And myTimerContinue = True Then
            Break = True
            myWaitTime(myUpDownRepeat_1stTimer)
        End If

        ' Reached only when myTimerContinue survived the wait, that is, when no MouseUp arrived
        ' during it.
        If Break = True And myTimerContinue = True Then
            Timer1.Interval = myUpDownRepeat_2ndTimer
            Timer1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same press-and-hold sequence as the Up button, driving myDataGridViewItemDown through
    ''' Timer2.
    ''' </summary>
    Private Sub myButton_Down_MouseDown(sender As Object, e As System.EventArgs) Handles myButton_Down.MouseDown
        Dim Break As Boolean = False

        If Break = False And myTimerContinue = False And myControlMouseOn(myButton_Down) = True Then
            myDataGridViewItemDown()
            myTimerContinue = True
        End If

        If Break = False And myTimerContinue = True Then
            Break = True
            myWaitTime(myUpDownRepeat_1stTimer)
        End If

        If Break = True And myTimerContinue = True Then
            Timer2.Interval = myUpDownRepeat_2ndTimer
            Timer2.Enabled = True
        End If

    End Sub

    '待ち時間を作る
    Private Sub myWaitTime(ByVal st As Long)
        '引数の数(long st)は待ち時間をms単位で指定する

        Dim SW As Long
        ' TickCount counts milliseconds. DoEvents lets the form handle clicks, MouseUp and timer
        ' ticks during the wait, and the 10 ms sleep stops the loop from spinning, so the real
        ' wait can run up to one sleep past st.
        SW = System.Environment.TickCount
        Do While (System.Environment.TickCount - SW) < st
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop

    End Sub
    ''' <summary>
    ''' Each tick moves one more step, but only while myControlMouseOn(myButton_Up) returns True;
    ''' the timer itself keeps running until MouseUp.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        If myControlMouseOn(myButton_Up) = True Then
            myDataGridViewItemUp()
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As System.EventArgs) Handles Timer2.Tick
        If myControlMouseOn(myButton_Down) = True Then
            myDataGridViewItemDown()
        End If
    End Sub

    ''' <summary>
    ''' Release stops the repeat timer and clears the flag, so the next press starts again with a
    ''' single move and a fresh pause.
    ''' </summary>
    Private Sub myButton_Up_MouseUp(sender As System.Object, e As System.EventArgs) Handles myButton_Up.MouseUp
        Timer1.Enabled = False
        myTimerContinue = False
    End Sub

    Private Sub myButton_Down_MouseUp(sender As System.Object, e As System.EventArgs) Handles myButton_Down.MouseUp
        Timer2.Enabled = False
        myTimerContinue = False
    End Sub
    ''' <summary>
    ''' Moves each selected row of the grid on the current tab up by one: tab 0 works on files, tab
    ''' 1 on folders, and other tabs do nothing. The order is: read the grid order, read the
    ''' selection, swap, rebuild, reselect, then scroll. Any exception stops the move and shows a
    ''' message box.
    ''' </summary>
    Private Sub myDataGridViewItemUp()
        Try

            Dim myCountI As Integer
            Dim myCountJ As Integer
            Dim myRowPositionTop As Integer

            Select Case myTabControl.SelectedIndex

                Case 0

                    ''Sort
                    myDataGridView_FileSort_Get()

                    ''Select
                    myDataGridView_FileInfo_Get()

                    If myDataGridView_FileInfo.ItemTotal = 0 Then
                        Exit Sub
                    End If

                    ' A selection that already includes row 0 cannot move up, so the whole move is
                    ' skipped rather than moving only part of the block.
                    If myDataGridView_FileInfo.ItemIndexFirst = 0 Then
                        Exit Sub
                    Else

                        ' Saved so the view can be put back where it was once the grid is rebuilt.
                        myRowPositionTop = myDataGridView_File.FirstDisplayedScrollingRowIndex

                        ''swap
                        For myCountI = 0 To myDataGridView_FileInfo.ItemTotal - 1

                            ' Scanning top-down, each selected entry trades places with the one
                            ' above. Example: A,B,C with B and C selected gives B,A,C at i=1, then
                            ' C at i=2 gives B,C,A, so the block rises one place. The flag moves
                            ' with its entry, so no entry moves twice.
                            If myFilesInfoSort(myCountI).ItemSelect Then

                                myFilesInfoSortTemp = myFilesInfoSort(myCountI - 1)
                                myFilesInfoSort(myCountI - 1) = myFilesInfoSort(myCountI)
                                myFilesInfoSort(myCountI) = myFilesInfoSortTemp

                            Else
                            End If

                        Next

                        ''Update
                        BeginControlUpdate(myDataGridView_File)
                        ' The rebuild and the reselection run between BeginControlUpdate and
                        ' EndControlUpdate on the same grid.
                        myDataGridView_FileSort_Set()
                        myDataGridView_File_Select_Update()
                        EndControlUpdate(myDataGridView_File)

                        ''Move Position
                        myDataGridView_DisplayArea_Set(myDataGridView_File, myRowPositionTop, True)
                        ' Read again so ItemIndexFirst and ItemIndexLast give the positions after
                        ' the move.
                        myDataGridView_FileInfo_Get()

                        ' The restored view is kept if the topmost selected row lies between the
                        ' top displayed row and two rows above the bottom displayed row; otherwise
                        ' the view is moved to that row. Example: rows 10 to 29 displayed give
                        ' bounds 10 and 27, since DisplayArea_Get(False) already returns 28.
                        If myDataGridView_FileInfo.ItemIndexFirst >= myDataGridView_DisplayArea_Get(myDataGridView_File, True) And myDataGridView_FileInfo.ItemIndexFirst <= myDataGridView_DisplayArea_Get(myDataGridView_File, False) - 1 Then
                            myMessageTemp = "選択した中の最上行が、表示範囲内"
                        Else
                            myDataGridView_DisplayArea_Set(myDataGridView_File, myDataGridView_FileInfo.ItemIndexFirst, True)
                            myMessageTemp = "選択した中の最上行が、表示範囲外"
                        End If

                        ' Diagnostic text only; nothing here changes the grid.
                        myMessageTemp = myMessageTemp _
                                        & vbCrLf & "myRowPositionTop(最上行位置を記憶) = " & myRowPositionTop.ToString _
                                        & vbCrLf & "(最上行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_File, True) _
                                        & vbCrLf & "(最下行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_File, False) _
                                        & vbCrLf & "myDataGridView_FileInfo.ItemIndexLast(一番上の選択アイテム) =" & myDataGridView_FileInfo.ItemIndexFirst _
                                        & vbCrLf & "myDataGridView_FileInfo.ItemIndexLast(一番下の選択アイテム) =" & myDataGridView_FileInfo.ItemIndexLast _
                                        & vbCrLf & "最上行 Displayed =" & Me.myDataGridView_File.Rows(myDataGridView_FileInfo.ItemIndexFirst).Displayed _
                                        & vbCrLf & "最下行 Displayed =" & Me.myDataGridView_File.Rows(myDataGridView_FileInfo.ItemIndexLast).Displayed _
                                        & vbCrLf

                    End If

                ' Folder tab: the same steps on myDataGridView_Folder and myFolderInfoSort.
                Case 1

                    ''Sort
                    myDataGridView_FolderSort_Get()

                    ''Select
                    myDataGridView_FolderInfo_Get()

                    If myDataGridView_FolderInfo.ItemTotal = 0 Then
                        Exit Sub
                    End If

                    If myDataGridView_FolderInfo.ItemIndexFirst = 0 Then
                        Exit Sub
                    Else

                        myRowPositionTop = myDataGridView_Folder.FirstDisplayedScrollingRowIndex

                        ''swap
                        For myCountI = 0 To myDataGridView_FolderInfo.ItemTotal - 1

                            If myFolderInfoSort(myCountI).ItemSelect Then

                                myFolderInfoSortTemp = myFolderInfoSort(myCountI - 1)
                                myFolderInfoSort(myCountI - 1) = myFolderInfoSort(myCountI)
                                myFolderInfoSort(myCountI) = myFolderInfoSortTemp

                            Else
                            End If

                        Next

                        ''Update
                        BeginControlUpdate(myDataGridView_Folder)
                        myDataGridView_FolderSort_Set()
                        myDataGridView_Folder_Select_Update()
                        EndControlUpdate(myDataGridView_Folder)


                        ''Move Position
                        myDataGridView_DisplayArea_Set(myDataGridView_Folder, myRowPositionTop, True)
                        myDataGridView_FolderInfo_Get()

                        If myDataGridView_FolderInfo.ItemIndexFirst >= myDataGridView_DisplayArea_Get(myDataGridView_Folder, True) And myDataGridView_FolderInfo.ItemIndexFirst <= myDataGridView_DisplayArea_Get(myDataGridView_Folder, False) - 1 Then
                            myMessageTemp = "選択した中の最上行が、表示範囲内"
                        Else
                            myDataGridView_DisplayArea_Set(myDataGridView_Folder, myDataGridView_FolderInfo.ItemIndexFirst, True)
                            myMessageTemp = "選択した中の最上行が、表示範囲外"
                        End If

                        myMessageTemp = myMessageTemp _
                                        & vbCrLf & "myRowPositionTop(最上行位置を記憶) = " & myRowPositionTop.ToString _
                                        & vbCrLf & "(最上行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_Folder, True) _
                                        & vbCrLf & "(最下行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_Folder, False) _
                                        & vbCrLf & "myDataGridView_FolderInfo.ItemIndexLast(一番上の選択アイテム) =" & myDataGridView_FolderInfo.ItemIndexFirst _
                                        & vbCrLf & "myDataGridView_FolderInfo.ItemIndexLast(一番下の選択アイテム) =" & myDataGridView_FolderInfo.ItemIndexLast _
                                        & vbCrLf & "最上行 Displayed =" & Me.myDataGridView_Folder.Rows(myDataGridView_FolderInfo.ItemIndexFirst).Displayed _
                                        & vbCrLf & "最下行 Displayed =" & Me.myDataGridView_Folder.Rows(myDataGridView_FolderInfo.ItemIndexLast).Displayed _
                                        & vbCrLf


                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show("例外処理/Exception handling")
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of myDataGridViewItemUp that moves the selected rows down one place and keeps the
    ''' lowest selected row in view.
    ''' </summary>
    Private Sub myDataGridViewItemDown()
        Try

            Dim myCountI As Integer
            Dim myCountJ As Integer
            Dim myRowPositionTop As Integer

            Select Case myTabControl.SelectedIndex

                    ''file
                Case 0

                    myDataGridView_FileSort_Get()

                    myDataGridView_FileInfo_Get()

                    If myDataGridView_FileInfo.ItemTotal = 0 Then
                        Exit Sub
                    End If

                    ' A selection that reaches the last row cannot move down, so nothing moves.
                    If myDataGridView_FileInfo.ItemIndexLast = myDataGridView_FileInfo.ItemTotal - 1 Then
                        Exit Sub
                    Else

                        myRowPositionTop = myDataGridView_File.FirstDisplayedScrollingRowIndex

                        'swap
                        For myCountI = myDataGridView_FileInfo.ItemTotal - 1 To 0 Step -1

                            ' Scanning bottom-up keeps a block together. Example: A,B,C with A and
                            ' B selected gives A,C,B at i=1, then C,A,B at i=0.
                            If myFilesInfoSort(myCountI).ItemSelect Then
                                myFilesInfoSortTemp = myFilesInfoSort(myCountI + 1)
                                myFilesInfoSort(myCountI + 1) = myFilesInfoSort(myCountI)
                                myFilesInfoSort(myCountI) = myFilesInfoSortTemp

                            Else

                            End If

                        Next

                        ''Update
                        ''List new update select

                        BeginControlUpdate(myDataGridView_File)
                        myDataGridView_FileSort_Set()
                        myDataGridView_File_Select_Update()
                        EndControlUpdate(myDataGridView_File)

                        ''Move Position
                        myDataGridView_DisplayArea_Set(myDataGridView_File, myRowPositionTop, True)
                        myDataGridView_FileInfo_Get()

                        ' Same visibility test as the Up move, but on ItemIndexLast; when that row
                        ' is outside, DisplayArea_Set gets the row together with False.
                        If myDataGridView_FileInfo.ItemIndexLast >= myDataGridView_DisplayArea_Get(myDataGridView_File, True) And myDataGridView_FileInfo.ItemIndexLast <= myDataGridView_DisplayArea_Get(myDataGridView_File, False) - 1 Then
                            myMessageTemp = "選択した中の最下行が、表示範囲内"
                        Else
                            myMessageTemp = "選択した中の最下行が、表示範囲外"
                            myDataGridView_DisplayArea_Set(myDataGridView_File, myDataGridView_FileInfo.ItemIndexLast, False)
                        End If

                        myMessageTemp = myMessageTemp _
                                        & vbCrLf & "myRowPositionTop(最上行位置を記憶) = " & myRowPositionTop.ToString _
                                        & vbCrLf & "(最上行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_File, True) _
                                        & vbCrLf & "(最下行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_File, False) _
                                        & vbCrLf & "myDataGridView_FileInfo.ItemIndexLast(一番上の選択アイテム) =" & myDataGridView_FileInfo.ItemIndexFirst _
                                        & vbCrLf & "myDataGridView_FileInfo.ItemIndexLast(一番下の選択アイテム) =" & myDataGridView_FileInfo.ItemIndexLast _
                                        & vbCrLf & "最上行 Displayed =" & Me.myDataGridView_File.Rows(myDataGridView_FileInfo.ItemIndexFirst).Displayed _
                                        & vbCrLf & "最下行 Displayed =" & Me.myDataGridView_File.Rows(myDataGridView_FileInfo.ItemIndexLast).Displayed _
                                        & vbCrLf


                    End If

                ' Folder tab: the same downward steps on myDataGridView_Folder and
                ' myFolderInfoSort.
                Case 1

                    myDataGridView_FolderSort_Get()

                    myDataGridView_FolderInfo_Get()

                    If myDataGridView_FolderInfo.ItemTotal = 0 Then
                        Exit Sub
                    End If

                    If myDataGridView_FolderInfo.ItemIndexLast = myDataGridView_FolderInfo.ItemTotal - 1 Then
                        Exit Sub
                    Else

                        myRowPositionTop = myDataGridView_Folder.FirstDisplayedScrollingRowIndex

                        'swap
                        For myCountI = myDataGridView_FolderInfo.ItemTotal - 1 To 0 Step -1

                            If myFolderInfoSort(myCountI).ItemSelect Then
                                myFolderInfoSortTemp = myFolderInfoSort(myCountI + 1)
                                myFolderInfoSort(myCountI + 1) = myFolderInfoSort(myCountI)
                                myFolderInfoSort(myCountI) = myFolderInfoSortTemp

                            Else

                            End If

                        Next

                        ''Update
                        BeginControlUpdate(myDataGridView_Folder)
                        ''List new update select
                        myDataGridView_FolderSort_Set()
                        myDataGridView_Folder_Select_Update()
                        EndControlUpdate(myDataGridView_Folder)

                        ''Move Position
                        myDataGridView_DisplayArea_Set(myDataGridView_Folder, myRowPositionTop, True)
                        myDataGridView_FolderInfo_Get()

                        If myDataGridView_FolderInfo.ItemIndexLast >= myDataGridView_DisplayArea_Get(myDataGridView_Folder, True) And myDataGridView_FolderInfo.ItemIndexLast <= myDataGridView_DisplayArea_Get(myDataGridView_Folder, False) - 1 Then
                            myMessageTemp = "選択した中の最下行が、表示範囲内"
                        Else
                            myMessageTemp = "選択した中の最下行が、表示範囲外"
                            myDataGridView_DisplayArea_Set(myDataGridView_Folder, myDataGridView_FolderInfo.ItemIndexLast, False)
                        End If

                        myMessageTemp = myMessageTemp _
                                        & vbCrLf & "myRowPositionTop(最上行位置を記憶) = " & myRowPositionTop.ToString _
                                        & vbCrLf & "(最上行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_Folder, True) _
                                        & vbCrLf & "(最下行のrow数) =" & Me.myDataGridView_DisplayArea_Get(myDataGridView_Folder, False) _
                                        & vbCrLf & "myDataGridView_FolderInfo.ItemIndexLast(一番上の選択アイテム) =" & myDataGridView_FolderInfo.ItemIndexFirst _
                                        & vbCrLf & "myDataGridView_FolderInfo.ItemIndexLast(一番下の選択アイテム) =" & myDataGridView_FolderInfo.ItemIndexLast _
                                        & vbCrLf & "最上行 Displayed =" & Me.myDataGridView_Folder.Rows(myDataGridView_FolderInfo.ItemIndexFirst).Displayed _
                                        & vbCrLf & "最下行 Displayed =" & Me.myDataGridView_Folder.Rows(myDataGridView_FolderInfo.ItemIndexLast).Displayed _
                                        & vbCrLf


                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show("例外処理/Exception handling")
        End Try

    End Sub


    ''' <summary>
    ''' Scans from the top for the first displayed row when myPosition is True, or from the bottom
    ''' for the last displayed row when False. It returns that first index, or the last index minus
    ''' one. Example: rows 10 to 29 displayed give 10 and 28. With no rows, or no displayed row, the
    ''' scan indexes past the row collection and throws.
    ''' </summary>
    Private Function myDataGridView_DisplayArea_Get(myResearchDataGridView As Windows.Forms.DataGridView, myPosition As Boolean) As Integer
        Dim myCount_Total As Integer = 0
        Dim myCount_Top As Integer = 0
        Dim myCount_Bottom As Integer = 0

        myCount_Total = 0
        myCount_Bottom = 0

        ' Because the parameter is already typed as a DataGridView, this is False only for
        ' Nothing, which gives -1.
        If TypeOf myResearchDataGridView Is DataGridView Then
            myCount_Total = myResearchDataGridView.Rows.Count

            If myPosition Then

                Dim myCountI As Integer

                myCountI = 0
                Do Until myResearchDataGridView.Rows(myCountI).Displayed
                    myCountI += 1
                Loop

                myCount_Top = myCountI
                myDataGridView_DisplayArea_Get = myCount_Top

            Else

                Dim myCountI As Integer

                myCountI = myCount_Total - 1
                Do Until myResearchDataGridView.Rows(myCountI).Displayed
                    myCountI -= 1
                Loop

                myCount_Bottom = myCountI
                ' The minus one is part of the result the move methods expect; they subtract one
                ' more when testing whether a row is in view.
                myDataGridView_DisplayArea_Get = myCount_Bottom - 1

            End If


        Else
            myDataGridView_DisplayArea_Get = -1
        End If

    End Function


End Class
