' Puts the top-level entries of the folder at myPlaceSort into the order held in myFilesInfoSort
' and myFolderInfoSort, and reads and checks that folder's contents. The scan routines read the
' folder into info arrays and number each kept entry by its position. The sort passes then make
' each item leave the folder and come back in array order: by moving it out to a temporary folder
' and back, by copying it, or by renaming it twice. The Check routines compare the re-read order
' with the wanted order and flag mismatched positions through SortResult, which the copy pass uses
' to redo only those files. Every pass reports progress on ToolStripProgressBar1 and calls
' Application.DoEvents so the form keeps handling messages during long loops.
Imports System.IO


Partial Public Class myFormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appended directly to a base folder path, so it carries its own leading backslash;
    ''' myCreate_myTempFolder adds a number to it when that name is already taken.
    ''' </summary>
    Private myTemporaryFolderName As String = "\FileSortDE_Temp"
    ''' <summary>
    ''' Prefix for the temporary copy placed in the temp folder by the copy pass, and for the
    ''' intermediate name used by the rename passes.
    ''' </summary>
    Private myTemporaryPre As String = "~FileSortDE_"
    ''' <summary>
    ''' Second prefix, used for the copy returned to myPlaceSort in the copy pass, so that copy has
    ''' a name distinct from the original until it is renamed back.
    ''' </summary>
    Private myTemporaryPre2 As String = "~FileSortDE2_"


#Region " ソートを実行 "
    ''' <summary>
    ''' Moves every file in myFilesInfoSort out of myPlaceSort into the temp folder, then moves them
    ''' back one by one in the same array order, so the files re-enter the folder in the wanted
    ''' sequence. A failing move throws out of the loop and leaves the remaining files wherever they
    ''' were at that moment. The first loop covers roughly 0 to 50 on the bar and the second 49 to
    ''' 100.
    ''' </summary>
    Private Sub mySortFileSub(ByVal myTempFolderLocal As String)
        Dim i As Integer

        '--- ファイル: 最初はテンポラリフォルダへの移動
        For i = 0 To myFilesInfoSort.Length - 1
            My.Computer.FileSystem.MoveFile(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myTempFolderLocal & "\" & myFilesInfoSort(i).FileName)
            ' Writing one above the target and then the target makes the Windows progress bar show
            ' the new position at once instead of animating toward it. Example with 4 files at i =
            ' 3: 3/4*50 = 37.5, and CInt rounds to even, giving 38, so the bar is set to 39 and
            ' then 38. Because i never reaches the count, the +1 write stays at or below 50.
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 50)
        Next

        '--- ファイル: テンポラリフォルダからの移動し戻す
        For i = 0 To myFilesInfoSort.Length - 1
            My.Computer.FileSystem.MoveFile(myTempFolderLocal & "\" & myFilesInfoSort(i).FileName, myPlaceSort & "\" & myFilesInfoSort(i).FileName)
            ' The second half starts at 49 so it joins the first half. With many files the last
            ' step can round to 50, giving at most 49 + 50 + 1 = 100.
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFilesInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFilesInfoSort.Length) * 50)
        Next

        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ' Stepping down to 99 and back to 100 uses the same trick, so the bar is drawn completely
        ' full rather than partway through its animation.
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100

        ' Lets the form repaint the final bar value before returning.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Same move-out and move-back pass as mySortFileSub, but the array is visited in the index
    ''' order returned by GetUniqRandomNumbersEasy. One index list drives both loops, so the files
    ''' leave and re-enter the folder in that single sequence instead of in myFilesInfoSort order.
    ''' </summary>
    Private Sub mySortFileSub_Random(ByVal myTempFolderLocal As String)
        Dim i As Integer
        Dim myMaxNo As Integer
        Dim myRanNo As List(Of Integer)

        myMaxNo = myFilesInfoSort.Length
        ' Asks for myMaxNo values between 0 and myMaxNo - 1. Each value is used as an index into
        ' myFilesInfoSort, so every value has to fall inside that range.
        myRanNo = GetUniqRandomNumbersEasy(0, myMaxNo - 1, myMaxNo).ToList
        For i = 0 To myFilesInfoSort.Length - 1
            My.Computer.FileSystem.MoveFile(myPlaceSort & "\" & myFilesInfoSort(myRanNo(i)).FileName, myTempFolderLocal & "\" & myFilesInfoSort(myRanNo(i)).FileName)
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 50)
        Next

        '--- ファイル: テンポラリフォルダからの移動し戻す
        For i = 0 To myFilesInfoSort.Length - 1
            My.Computer.FileSystem.MoveFile(myTempFolderLocal & "\" & myFilesInfoSort(myRanNo(i)).FileName, myPlaceSort & "\" & myFilesInfoSort(myRanNo(i)).FileName)
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFilesInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFilesInfoSort.Length) * 50)
        Next
        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Re-creates only the files whose SortResult is False, as set by myFilesSortResultCheck, and
    ''' keeps their timestamps and read-only flag. For each such file: copy it to the temp folder
    ''' under myTemporaryPre, delete the original once that copy exists, and copy it back into
    ''' myPlaceSort under myTemporaryPre2. Then set the copy's three timestamps from the stored
    ''' entry, delete the temp copy once the returned copy exists, and rename the returned copy to
    ''' the original name. Files marked True are left alone but still advance the bar.
    ''' </summary>
    Private Sub mySortFileSub_Copy(ByVal myTempFolderLocal As String)
        Dim i As Integer

        ' Records, per file, whether read-only had to be cleared, so the flag is put back only on
        ' files that had it; it is reset at the top of each iteration.
        Dim myChange As Boolean = False

        Dim myAttribute As FileAttributes

        '--- ファイル: 最初はテンポラリフォルダへの移動
        For i = 0 To myFilesInfoSort.Length - 1

            myChange = False
            ' Attributes are read before any change, so the original flags can be written back
            ' later with read-only added.
            myAttribute = File.GetAttributes(myPlaceSort & "\" & myFilesInfoSort(i).FileName)

            If myFilesInfoSort(i).SortResult = False Then
                ' Read-only is cleared first because otherwise the delete of the original would be
                ' refused, and the copies made afterwards don't carry the flag while their
                ' timestamps are set.
                If ((myAttribute And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                    myChange = True
                    File.SetAttributes(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myAttribute And Not FileAttributes.ReadOnly)
                End If

                My.Computer.FileSystem.CopyFile(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myTempFolderLocal & "\" & Me.myTemporaryPre & myFilesInfoSort(i).FileName)

                ' The original is deleted only when the temp copy is present; a failed copy would
                ' already have thrown before this point.
                If File.Exists(myTempFolderLocal & "\" & myTemporaryPre & myFilesInfoSort(i).FileName) Then
                    My.Computer.FileSystem.DeleteFile(myPlaceSort & "\" & myFilesInfoSort(i).FileName)
                End If

                Application.DoEvents()

                My.Computer.FileSystem.CopyFile(myTempFolderLocal & "\" & Me.myTemporaryPre & myFilesInfoSort(i).FileName, myPlaceSort & "\" & Me.myTemporaryPre2 & myFilesInfoSort(i).FileName)
                ' A copy gets a fresh creation time, so all three times are written back from the
                ' values stored in the entry.
                File.SetCreationTime(myPlaceSort & "\" & Me.myTemporaryPre2 & myFilesInfoSort(i).FileName, myFilesInfoSort(i).DateTime_CR)
                File.SetLastWriteTime(myPlaceSort & "\" & Me.myTemporaryPre2 & myFilesInfoSort(i).FileName, myFilesInfoSort(i).DateTime_LW)
                File.SetLastAccessTime(myPlaceSort & "\" & Me.myTemporaryPre2 & myFilesInfoSort(i).FileName, myFilesInfoSort(i).DateTime_LA)

                If File.Exists(myPlaceSort & "\" & myTemporaryPre2 & myFilesInfoSort(i).FileName) Then
                    My.Computer.FileSystem.DeleteFile(myTempFolderLocal & "\" & myTemporaryPre & myFilesInfoSort(i).FileName)
                End If

                ' RenameFile takes only the new name, not a path. This step returns the file to
                ' its original name as a newly created entry in myPlaceSort.
                My.Computer.FileSystem.RenameFile(myPlaceSort & "\" & myTemporaryPre2 & myFilesInfoSort(i).FileName, myFilesInfoSort(i).FileName)

                If myChange Then
                    ' Writes back the attributes read at the start of the iteration with read-only
                    ' set; all other flags come from that same earlier read.
                    File.SetAttributes(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myAttribute Or FileAttributes.ReadOnly)
                End If

            End If

            ' The step is 99 wide, so the last one plus one stays within the bar's maximum of 100.
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 99) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 99)
            Application.DoEvents()

        Next

        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Makes each file in myFilesInfoSort re-enter myPlaceSort by renaming it to a myTemporaryPre
    ''' name and straight back, in array order. It then writes back the file's stored timestamps
    ''' and, where needed, its read-only flag.
    ''' </summary>
    Private Sub mySortFileSub_Rename(ByVal myTempFolderLocal As String)
        Dim i As Integer

        Dim myChange As Boolean = False

        Dim myAttribute As FileAttributes

        For i = 0 To myFilesInfoSort.Length - 1

            myChange = False
            myAttribute = System.IO.File.GetAttributes(myPlaceSort & "\" & myFilesInfoSort(i).FileName)

            ' Read-only is lifted for the renames and timestamp writes and then restored, because
            ' setting times on a read-only file is refused.
            If ((myAttribute And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                myChange = True
                System.IO.File.SetAttributes(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myAttribute And Not FileAttributes.ReadOnly)
            End If

            ' Example: a.txt becomes ~FileSortDE_a.txt and then a.txt again, both within
            ' myPlaceSort, since RenameFile takes only a new name.
            My.Computer.FileSystem.RenameFile(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myTemporaryPre & myFilesInfoSort(i).FileName)
            My.Computer.FileSystem.RenameFile(myPlaceSort & "\" & myTemporaryPre & myFilesInfoSort(i).FileName, myFilesInfoSort(i).FileName)

            System.IO.File.SetCreationTime(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myFilesInfoSort(i).DateTime_CR)
            System.IO.File.SetLastWriteTime(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myFilesInfoSort(i).DateTime_LW)
            System.IO.File.SetLastAccessTime(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myFilesInfoSort(i).DateTime_LA)

            If myChange Then
                System.IO.File.SetAttributes(myPlaceSort & "\" & myFilesInfoSort(i).FileName, myAttribute Or FileAttributes.ReadOnly)
            End If

            ' Width 99 as in the copy pass, so the +1 write at the last index stays at or below
            ' 100.
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 99) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFilesInfoSort.Length) * 99)
            Application.DoEvents()

        Next

        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Folder version of mySortFileSub. Each top-level folder in myFolderInfoSort is moved,
    ''' contents included, into the temp folder, then all are moved back in the same array order.
    ''' </summary>
    Private Sub mySortFolderSub(ByVal myTempFolderLocal As String)
        Dim i As Integer

        '--- フォルダ: 最初はテンポラリフォルダへの移動
        For i = 0 To myFolderInfoSort.Length - 1
            My.Computer.FileSystem.MoveDirectory(myPlaceSort & "\" & myFolderInfoSort(i).FolderName, myTempFolderLocal & "\" & myFolderInfoSort(i).FolderName)
            Me.ToolStripProgressBar1.Value = CInt((i / myFolderInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFolderInfoSort.Length) * 50)
        Next

        '--- フォルダ: テンポラリフォルダからの移動し戻す
        For i = 0 To myFolderInfoSort.Length - 1
            My.Computer.FileSystem.MoveDirectory(myTempFolderLocal & "\" & myFolderInfoSort(i).FolderName, myPlaceSort & "\" & myFolderInfoSort(i).FolderName)
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFolderInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFolderInfoSort.Length) * 50)
        Next

        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Folder version of the random pass; one index list from GetUniqRandomNumbersEasy orders both
    ''' the move out and the move back.
    ''' </summary>
    Private Sub mySortFolderSub_Random(ByVal myTempFolderLocal As String)
        Dim i As Integer
        Dim myMaxNo As Integer
        Dim myRanNo As List(Of Integer)

        myMaxNo = myFolderInfoSort.Length
        myRanNo = GetUniqRandomNumbersEasy(0, myMaxNo - 1, myMaxNo).ToList

        For i = 0 To myFolderInfoSort.Length - 1
            My.Computer.FileSystem.MoveDirectory(myPlaceSort & "\" & myFolderInfoSort(myRanNo(i)).FolderName, myTempFolderLocal & "\" & myFolderInfoSort(myRanNo(i)).FolderName)
            Me.ToolStripProgressBar1.Value = CInt((i / myFolderInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFolderInfoSort.Length) * 50)
        Next

        '--- フォルダ: テンポラリフォルダからの移動し戻す
        For i = 0 To myFolderInfoSort.Length - 1
            My.Computer.FileSystem.MoveDirectory(myTempFolderLocal & "\" & myFolderInfoSort(myRanNo(i)).FolderName, myPlaceSort & "\" & myFolderInfoSort(myRanNo(i)).FolderName)
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFolderInfoSort.Length) * 50) + 1
            Me.ToolStripProgressBar1.Value = 49 + CInt((i / myFolderInfoSort.Length) * 50)
        Next

        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Renames each folder to a myTemporaryPre name and back in array order, then writes its stored
    ''' times back. Unlike the file rename pass, this one does no read-only handling.
    ''' </summary>
    Private Sub mySortFolderSub_Rename(ByVal myTempFolderLocal As String)
        Dim i As Integer

        For i = 0 To myFolderInfoSort.Length - 1

            My.Computer.FileSystem.RenameDirectory(myPlaceSort & "\" & myFolderInfoSort(i).FolderName, myTemporaryPre & myFolderInfoSort(i).FolderName)
            My.Computer.FileSystem.RenameDirectory(myPlaceSort & "\" & myTemporaryPre & myFolderInfoSort(i).FolderName, myFolderInfoSort(i).FolderName)

            System.IO.Directory.SetCreationTime(myPlaceSort & "\" & myFolderInfoSort(i).FolderName, myFolderInfoSort(i).DateTime_CR)
            System.IO.Directory.SetLastWriteTime(myPlaceSort & "\" & myFolderInfoSort(i).FolderName, myFolderInfoSort(i).DateTime_LW)
            System.IO.Directory.SetLastAccessTime(myPlaceSort & "\" & myFolderInfoSort(i).FolderName, myFolderInfoSort(i).DateTime_LA)

            Me.ToolStripProgressBar1.Value = CInt((i / myFolderInfoSort.Length) * 99) + 1
            Me.ToolStripProgressBar1.Value = CInt((i / myFolderInfoSort.Length) * 99)

            Application.DoEvents()

        Next

        '--- プログレスバーの終了
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Value = 99
        ToolStripProgressBar1.Value = 100
        Application.DoEvents()

    End Sub
#End Region

#Region " ソート結果のチェック "
    ''' <summary>
    ''' Returns True when at least one position holds a different SerialNo in myFilesInfo than in
    ''' myFilesInfoSort, meaning the wanted order differs from the order the folder was read in.
    ''' Because myGetFileInfo sets SerialNo to the read position, an unchanged order gives 0, 1, 2,
    ''' ... in both arrays. The loop uses myFilesInfoSort's length to index myFilesInfo, so the two
    ''' arrays must be the same length. Every position is checked; there is no early exit.
    ''' </summary>
    Private Function myFilesSortUpDownCheck() As Boolean
        Dim myResult = False
        Dim i As Integer = 0

        For i = 0 To myFilesInfoSort.Length - 1
            If Not (myFilesInfo(i).SerialNo = myFilesInfoSort(i).SerialNo) Then
                myResult = True
            End If
        Next

        Return myResult

    End Function

    ''' <summary>
    ''' Folder counterpart: returns True if any position's SerialNo differs between myFolderInfo and
    ''' myFolderInfoSort.
    ''' </summary>
    Private Function myFolderSortUpDownCheck() As Boolean
        Dim myResult = False
        Dim i As Integer = 0

        For i = 0 To myFolderInfoSort.Length - 1
            If Not (myFolderInfo(i).SerialNo = myFolderInfoSort(i).SerialNo) Then
                myResult = True
            End If
        Next

        Return myResult

    End Function


    ''' <summary>
    ''' Compares, by name and position by position, the re-read order in myFilesInfoCheck with the
    ''' wanted order in myFilesInfoSort. It marks SortResult on both arrays and returns True if any
    ''' position differs. Example: wanted a, b, c and read a, c, b gives True for a and False for b
    ''' and c, so the copy pass later re-creates only b and c.
    ''' </summary>
    Private Function myFilesSortResultCheck() As Boolean
        Dim myResult = False
        Dim i As Integer

        For i = 0 To myFilesInfoSort.Length - 1
            If Not (myFilesInfoCheck(i).FileName = myFilesInfoSort(i).FileName) Then
                myResult = True
                myFilesInfoSort(i).SortResult = False
                myFilesInfoCheck(i).SortResult = False
            Else
                myFilesInfoSort(i).SortResult = True
                myFilesInfoCheck(i).SortResult = True
            End If
        Next

        Return myResult
    End Function

    ''' <summary>
    ''' Same comparison for folders, matching on FolderName.
    ''' </summary>
    Private Function myFolderSortResultCheck() As Boolean
        Dim myResult = False
        Dim i As Integer

        For i = 0 To myFolderInfoSort.Length - 1
            ' Appends each index's digits to myMessageTemp, so the text grows by one number per
            ' folder.
            Me.myMessageTemp &= i

            If Not (myFolderInfoCheck(i).FolderName = myFolderInfoSort(i).FolderName) Then
                myResult = True
                myFolderInfoSort(i).SortResult = False
                myFolderInfoCheck(i).SortResult = False
            Else
                myFolderInfoSort(i).SortResult = True
                myFolderInfoCheck(i).SortResult = True
            End If
        Next

        Return myResult
    End Function

    ''' <summary>
    ''' Builds base &amp; \FileSortDE_Temp and, while that folder exists, tries names ending in 1,
    ''' 2, 3 and so on. For example, with ...Temp and ...Temp1 both present it creates ...Temp2.
    ''' Returns the full path of the folder it created.
    ''' </summary>
    Private Function myCreate_myTempFolder(ByVal myBaseFolder As String) As String
        Dim DirSuffix As Integer = 1
        Dim myTempFolder As String = myBaseFolder & myTemporaryFolderName

        While (System.IO.Directory.Exists(myTempFolder))
            myTempFolder = myBaseFolder & myTemporaryFolderName & DirSuffix.ToString
            DirSuffix += 1
        End While

        My.Computer.FileSystem.CreateDirectory(myTempFolder)
        Return myTempFolder
    End Function

    ''' <summary>
    ''' Moves every file and subfolder still at the top of the temp folder into the temp folder's
    ''' parent, then removes the temp folder. The delete uses ThrowIfDirectoryNonEmpty, so if
    ''' anything is left behind it throws rather than deleting that content.
    ''' </summary>
    Private Sub myDelete_myTempFolder(ByVal myTempFolderLocal As String)
        'myTempFolderLocal フォルダの中身を myTempFolderLocal フォルダの上位へ

        Dim [mybase] As String = System.IO.Directory.GetParent(myTempFolderLocal).ToString

        If myCheckExistFolder(myTempFolderLocal) = "" Then
            '--- nop
            Exit Sub
        End If

        Dim files As IEnumerable(Of String) =
        System.IO.Directory.GetFiles(myTempFolderLocal, "*", System.IO.SearchOption.TopDirectoryOnly)

        For Each file As String In files
            Dim info As New System.IO.FileInfo(file)
            ' Each file keeps its name and lands directly beside the temp folder. No overwrite
            ' flag is passed, so a name that already exists there makes MoveFile throw.
            My.Computer.FileSystem.MoveFile((myTempFolderLocal & "\" & System.IO.Path.GetFileName(info.FullName)) _
                                            , ([mybase] & "\" & System.IO.Path.GetFileName(info.FullName)))
        Next file

        Dim dirs As IEnumerable(Of String) =
            System.IO.Directory.GetDirectories(myTempFolderLocal, "*", System.IO.SearchOption.TopDirectoryOnly)

        For Each dir As String In dirs
            Dim info As New System.IO.DirectoryInfo(dir)
            Dim infoTemp As String

            ' A trailing backslash is trimmed because Path.GetFileName returns an empty string for
            ' a path that ends in a separator, which would lose the folder name.
            If (info.FullName.Substring(info.FullName.Length - 1, 1) = "\") Then
                infoTemp = info.FullName.Substring(0, (info.FullName.Length - 1))
            Else
                infoTemp = info.FullName
            End If
            My.Computer.FileSystem.MoveDirectory((myTempFolderLocal & "\" & System.IO.Path.GetFileName(infoTemp)) _
                                        , ([mybase] & "\" & System.IO.Path.GetFileName(infoTemp)))

        Next dir

        My.Computer.FileSystem.DeleteDirectory(myTempFolderLocal, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)

    End Sub
#End Region

    '--- ファイル情報の取得
    Private Sub myGetFileInfo()
        '--- 初期化
        ReDim myFilesInfo(0)

        ' Makes two passes over the top-level files of myPlaceSort. The first counts system files
        ' and hidden files that are not system files; the second fills myFilesInfo with the kept
        ' files in listing order. System files are always skipped, and hidden ones are kept only
        ' when Hidden_FilesFolders_Recognize is True. Any exception ends the scan silently; if it
        ' happens before the array is sized, myFilesInfo stays as the single default element from
        ' the ReDim above.
        Try
            Dim diFiles As New System.IO.DirectoryInfo(myPlaceSort)
            Dim myFiles As IEnumerable(Of String)
            myFiles = _
            System.IO.Directory.GetFiles(myPlaceSort, "*", System.IO.SearchOption.TopDirectoryOnly)

            Dim file As System.IO.FileInfo
            Dim myCountSystemFile As Integer = 0
            Dim myCountHiddenFile As Integer = 0
            Dim myCountSortTargetFile As Integer = 0


            '--- ファイルのカウント
            For Each myFile As String In myFiles
                file = New System.IO.FileInfo(myFile)

                '--- システムファイル属性ならばカウント
                If CBool(file.Attributes And System.IO.FileAttributes.System) Then
                    myCountSystemFile += 1
                End If

                '--- 隠しファイル(システムに無い)
                If CBool(file.Attributes And System.IO.FileAttributes.Hidden) _
                    And Not CBool(file.Attributes And System.IO.FileAttributes.System) Then
                    myCountHiddenFile += 1
                End If

                '--- 標準ファイル
                If Not CBool(file.Attributes And System.IO.FileAttributes.Hidden) _
                    And Not CBool(file.Attributes And System.IO.FileAttributes.System) Then
                    myCountSortTargetFile += 1
                End If
            Next

            '--- ファイルの配列数を設定
            If Hidden_FilesFolders_Recognize Then
                ' Hidden files are counted only when they are not also system files, so a file
                ' with both flags is subtracted once. Example: 10 files, 1 hidden and system, 2
                ' hidden only; with hidden files excluded the upper bound is 10 - 1 - 2 - 1 = 6,
                ' giving 7 slots. With no kept files the bound is -1 and the array is empty.
                ReDim myFilesInfo((myFiles.Count - myCountSystemFile) - 1)
            Else
                ReDim myFilesInfo(((myFiles.Count - myCountSystemFile) - myCountHiddenFile - 1))
            End If

            Dim myCount As Integer = -1
            Dim myFileInfo As System.IO.FileInfo

            ' Starts the list that each kept file name is appended to below.
            myMessageTemp = "File List" & vbNewLine & vbNewLine
            For Each myFile As String In myFiles

                myFileInfo = New System.IO.FileInfo(myFile)

                '--- システムファイル
                If CBool(myFileInfo.Attributes And System.IO.FileAttributes.System) Then
                    GoTo SkipProcessFiles
                End If
                '--- 隠し属性がセットされていたら処理をスキップ
                If CBool(myFileInfo.Attributes And System.IO.FileAttributes.Hidden) And (Not Hidden_FilesFolders_Recognize) Then
                    GoTo SkipProcessFiles
                End If

                '--- ここからが処理
                myCount += 1

                ' SerialNo is the position among kept files, which myFilesSortUpDownCheck later
                ' compares against the sorted array.
                myFilesInfo(myCount).SerialNo = myCount
                myFilesInfo(myCount).FullPath = myFile
                myFilesInfo(myCount).Path = myPlaceSort

                myFilesInfo(myCount).FileName = System.IO.Path.GetFileName(myFile)
                myFilesInfo(myCount).Extension = System.IO.Path.GetExtension(myFile)

                myFilesInfo(myCount).FileSize = myFileInfo.Length
                ' Size in whole kilobytes, rounded up: 1025 bytes gives 2, 1024 gives 1, and 0
                ' gives 0.
                myFilesInfo(myCount).FileSize_kb = CLng(Math.Ceiling(myFileInfo.Length / 1024))

                myFilesInfo(myCount).DateTime_CR = myFileInfo.CreationTime
                myFilesInfo(myCount).DateTime_LW = myFileInfo.LastWriteTime
                myFilesInfo(myCount).DateTime_LA = myFileInfo.LastAccessTime

                myMessageTemp &= myFilesInfo(myCount).FileName & vbNewLine
SkipProcessFiles:
            Next

        Catch ex As System.Exception
            '--- 無視
        End Try

    End Sub

    ''' <summary>
    ''' Same two-pass scan as myGetFileInfo, filling myFilesInfoCheck for myFilesSortResultCheck to
    ''' compare after a sort. It builds no name list and has no Try, so errors reach the caller.
    ''' </summary>
    Private Sub myGetFileInfoCheck()

        '--- 初期化
        ReDim myFilesInfoCheck(0)

        Dim diFiles As New System.IO.DirectoryInfo(myPlaceSort)

        Dim myFiles As IEnumerable(Of String) =
            System.IO.Directory.GetFiles(myPlaceSort, "*", System.IO.SearchOption.TopDirectoryOnly)

        Dim file As System.IO.FileInfo
        Dim myCountSystemFile As Integer = 0
        Dim myCountHiddenFile As Integer = 0
        Dim myCountSortTargetFile As Integer = 0

        '--- ファイルのカウント
        For Each myFile As String In myFiles
            file = New System.IO.FileInfo(myFile)

            '--- システムファイル属性ならばカウント
            If CBool(file.Attributes And System.IO.FileAttributes.System) Then
                myCountSystemFile += 1
            End If

            '--- 隠しファイル(システムに無い)
            If CBool(file.Attributes And System.IO.FileAttributes.Hidden) _
                And Not CBool(file.Attributes And System.IO.FileAttributes.System) Then
                myCountHiddenFile += 1
            End If

            '--- 標準ファイル
            If Not CBool(file.Attributes And System.IO.FileAttributes.Hidden) _
                And Not CBool(file.Attributes And System.IO.FileAttributes.System) Then
                myCountSortTargetFile += 1
            End If

        Next

        '--- ファイルの配列数を設定
        If Hidden_FilesFolders_Recognize Then
            ReDim myFilesInfoCheck((myFiles.Count - myCountSystemFile) - 1)
        Else
            ReDim myFilesInfoCheck(((myFiles.Count - myCountSystemFile) - myCountHiddenFile - 1))
        End If

        Dim myCount As Integer = -1
        Dim myFileInfo As System.IO.FileInfo
        For Each myFile As String In myFiles
            myFileInfo = New System.IO.FileInfo(myFile)

            If CBool(myFileInfo.Attributes And System.IO.FileAttributes.System) Then
                GoTo SkipProcessFiles
            End If

            If CBool(myFileInfo.Attributes And System.IO.FileAttributes.Hidden) And (Not Hidden_FilesFolders_Recognize) Then
                GoTo SkipProcessFiles
            End If

            myCount += 1

            myFilesInfoCheck(myCount).SerialNo = myCount

            myFilesInfoCheck(myCount).FullPath = myFile
            myFilesInfoCheck(myCount).Path = myPlaceSort

            myFilesInfoCheck(myCount).FileName = System.IO.Path.GetFileName(myFile)
            myFilesInfoCheck(myCount).Extension = System.IO.Path.GetExtension(myFile)

            myFilesInfoCheck(myCount).FileSize = myFileInfo.Length
            myFilesInfoCheck(myCount).FileSize_kb = CLng(Math.Ceiling(myFileInfo.Length / 1024))

            myFilesInfoCheck(myCount).DateTime_CR = myFileInfo.CreationTime
            myFilesInfoCheck(myCount).DateTime_LW = myFileInfo.LastWriteTime
            myFilesInfoCheck(myCount).DateTime_LA = myFileInfo.LastAccessTime

SkipProcessFiles:
        Next

    End Sub

    ''' <summary>
    ''' Folder version of the scan. It counts system folders and hidden-only folders, sizes
    ''' myFolderInfo, then fills it with the kept top-level folders, including how many files each
    ''' one directly contains. Each folder is handled inside its own Try, so a failure skips only
    ''' that folder.
    ''' </summary>
    Private Sub myGetFolderInfo()

        '--- 初期化
        ReDim myFolderInfo(0)
        '--- データの取得
        Dim myFolders As IEnumerable(Of String) =
            System.IO.Directory.GetDirectories(myPlaceSort, "*", System.IO.SearchOption.TopDirectoryOnly)

        Dim diFolders As System.IO.DirectoryInfo

        '--- 基本カウント
        Dim myCount As Integer
        Dim myCount_system As Integer = 0
        Dim myCount_hidden As Integer = 0
        Dim myCount_other As Integer = 0

        '--- すべてのサブフォルダを検索 集計用
        For Each fld As String In myFolders
            Try
                diFolders = New System.IO.DirectoryInfo(fld)

                If CBool(diFolders.Attributes And System.IO.FileAttributes.System) Then
                    ' Details of system and hidden folders are appended to myMessageTemp, but the
                    ' reset before the second pass replaces this text.
                    myMessageTemp &= vbNewLine & "システム属性" _
                                   & vbNewLine & "  di.Name     = " & diFolders.Name.ToString _
                                   & vbNewLine & "  di.FullName = " & diFolders.FullName.ToString
                    myCount_system += 1
                End If
                If CBool(diFolders.Attributes And System.IO.FileAttributes.Hidden) _
                    And Not CBool(diFolders.Attributes And System.IO.FileAttributes.System) Then
                    myMessageTemp &= vbNewLine & "隠し属性(システム属性ではない)" _
                                   & vbNewLine & "  di.Name     = " & diFolders.Name.ToString _
                                   & vbNewLine & "  di.FullName = " & diFolders.FullName.ToString
                    myCount_hidden += 1
                End If

                If Not CBool(diFolders.Attributes And System.IO.FileAttributes.Hidden) _
                   And Not CBool(diFolders.Attributes And System.IO.FileAttributes.System) Then
                    myCount_other += 1
                End If

            Catch ex As Exception
            End Try
        Next fld

        '--- サイズが fld.Count - 1 までの Info を設定
        ReDim myFolderInfo(myFolders.Count - myCount_system - 1)
        ' Same size rule as the file scan: system folders are always dropped, and hidden ones are
        ' dropped unless Hidden_FilesFolders_Recognize is True.
        If Hidden_FilesFolders_Recognize Then
            ReDim myFolderInfo(myFolders.Count - myCount_system - 1)
        Else
            ReDim myFolderInfo(myFolders.Count - myCount_system - myCount_hidden - 1)
        End If


        myCount = -1

        '--- すべてのサブフォルダを検索 設定用
        myMessageTemp = "Folder List" & vbNewLine & vbNewLine
        For Each fld As String In myFolders
            Try
                diFolders = New System.IO.DirectoryInfo(fld)
                If CBool(diFolders.Attributes And System.IO.FileAttributes.System) Then
                    GoTo SkipProcessFolder
                End If
                If CBool(diFolders.Attributes And System.IO.FileAttributes.Hidden) _
                    And (Not Hidden_FilesFolders_Recognize) Then
                    GoTo SkipProcessFolder
                End If

                ' If a later line in this block throws, this slot stays counted but only partly
                ' filled, and the folder is missing from the list text.
                myCount += 1

                myFolderInfo(myCount).SerialNo = myCount

                myFolderInfo(myCount).FullPath = fld
                myFolderInfo(myCount).Path = myPlaceSort


                myFolderInfo(myCount).FolderName = System.IO.Path.GetFileName(fld)

                myFolderInfo(myCount).DateTime_CR = diFolders.CreationTime
                myFolderInfo(myCount).DateTime_LW = diFolders.LastWriteTime
                myFolderInfo(myCount).DateTime_LA = diFolders.LastAccessTime

                ' GetFiles without a search option lists only the files directly inside the
                ' folder.
                myFolderInfo(myCount).CountFiles = System.IO.Directory.GetFiles(fld).Length
                myMessageTemp &= fld & vbNewLine

SkipProcessFolder:
            Catch ex As Exception
            End Try
        Next fld
    End Sub


End Class
