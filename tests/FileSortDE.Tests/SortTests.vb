Imports FileSortDE

Public Class SortTests

    ''' <summary>Selects the row and moves it down with the form's own move, times over.</summary>
    Private Shared Sub MoveDown(form As myFormMain, grid As DataGridView, row As Integer, times As Integer)
        ' Clearing first leaves the given row as the only selected one each time the form's move
        ' runs.
        grid.ClearSelection()
        grid.Rows(row).Selected = True
        For i As Integer = 1 To times
            CallMember(form, "myDataGridViewItemDown")
        Next
    End Sub

    <Fact>
    Public Sub SortFiles_WritesTheListOrderToDisk_KeepsContentsAndTimes()
        ' OnDisk lists entries in directory-entry order, so the starting order is c, a, b as
        ' created, not by name.
        Dim folder As String = NewFatFolder({"c.mp3", "a.mp3", "b.mp3"})
        ' An even second is used because FAT keeps write times in two-second steps. Each file then
        ' gets its own day: 'a' is 97 days later, 'b' 98, 'c' 99.
        Dim written As New Date(2020, 1, 2, 3, 4, 6)
        For Each name As String In OnDisk(folder)
            File.SetLastWriteTime(Path.Combine(folder, name), written.AddDays(Asc(name(0))))
        Next
        Using form As myFormMain = ShownAt(folder)
            Dim files As DataGridView = Grid(form, "myDataGridView_File")
            Dim boxes = Answering(DialogResult.OK,
                Sub()
                    ' Row 0 moved down twice goes c, a, b to a, c, b, then to a, b, c.
                    MoveDown(form, files, 0, 2)
                    Assert.Equal({"a.mp3", "b.mp3", "c.mp3"}, Names(files))
                    CallMember(form, "mySortFile")
                End Sub)
            Assert.Equal({"ソート終了"}, boxes)
            ' Disk order must follow the list, no temporary folder may remain, and each file keeps
            ' its name as content and its own write time.
            Assert.Equal({"a.mp3", "b.mp3", "c.mp3"}, OnDisk(folder))
            Assert.Equal({"a.mp3", "b.mp3", "c.mp3"}, Names(files))
            Assert.Empty(Directory.GetDirectories(folder))
            For Each name As String In OnDisk(folder)
                Assert.Equal(name, File.ReadAllText(Path.Combine(folder, name)))
                Assert.Equal(written.AddDays(Asc(name(0))), File.GetLastWriteTime(Path.Combine(folder, name)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SortFolders_WritesTheListOrderToDisk_KeepsTheirContents()
        Dim folder As String = NewFatFolder({}, {"z", "y", "x"})
        For Each name As String In {"z", "y", "x"}
            File.WriteAllText(Path.Combine(folder, name, "in_" & name), name)
        Next
        Using form As myFormMain = ShownAt(folder)
            ' Index 1 is the folder tab, whose grid is myDataGridView_Folder.
            Member(Of TabControl)(form, "myTabControl").SelectedIndex = 1
            Dim folders As DataGridView = Grid(form, "myDataGridView_Folder")
            Dim boxes = Answering(DialogResult.OK,
                Sub()
                    ' z, y, x becomes y, z, x after one move and y, x, z after two, which is the
                    ' order expected on disk.
                    MoveDown(form, folders, 0, 2)
                    CallMember(form, "mySortFolder")
                End Sub)
            Assert.Equal({"ソート終了"}, boxes)
            Assert.Equal({"y", "x", "z"}, OnDisk(folder, folders:=True))
            Assert.Equal({"y", "x", "z"}, Names(folders))
            For Each name As String In {"z", "y", "x"}
                Assert.Equal(name, File.ReadAllText(Path.Combine(folder, name, "in_" & name)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ResultCheck_FlagsTheEntriesOutOfPlace()
        Dim folder As String = NewFatFolder({"a", "b", "c", "d"})
        Using form As myFormMain = ShownAt(folder)
            ' Moving row 1 down once turns a, b, c, d into a, c, b, d.
            Answering(DialogResult.OK, Sub() MoveDown(form, Grid(form, "myDataGridView_File"), 1, 1))
            ' myGetFileInfoCheck fills myFilesInfoCheck, which myFilesSortResultCheck then reads.
            CallMember(form, "myGetFileInfoCheck")
            Assert.True(CBool(CallMember(form, "myFilesSortResultCheck")))
            Dim check = Member(Of myFormMain.DBfield())(form, "myFilesInfoCheck")
            ' SortResult is True for a and d, which kept their places, and False for the swapped c
            ' and b.
            Assert.Equal({True, False, False, True}, check.Select(Function(f) f.SortResult).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub RandomPass_EndsAndBringsEveryEntryBack()
        Dim folder As String = NewFatFolder({"a", "b", "c", "d"})
        Using form As myFormMain = ShownAt(folder)
            ' The draw runs on a task with a five-second wait, so a draw that never ends fails
            ' instead of hanging. Four distinct numbers from 0 to 3 must be exactly 0, 1, 2, 3.
            Dim draw = Task.Run(Function() form.GetUniqRandomNumbersEasy(0, 3, 4).ToList())
            Assert.True(draw.Wait(5000), "drawing four distinct numbers from 0 to 3 did not end")
            Assert.Equal({0, 1, 2, 3}, draw.Result.OrderBy(Function(n) n).ToArray())

            ' myCreate_myTempFolder makes FileSortDE_Temp inside the current sort folder and
            ' returns its path.
            Dim temp As String = CStr(CallMember(form, "myCreate_myTempFolder", GetMember(form, "myPlaceSort")))
            Assert.Equal(Path.Combine(folder, "FileSortDE_Temp"), temp.Replace("\", "/"))
            CallMember(form, "mySortFileSub_Random", temp)
            Assert.Empty(Directory.GetFileSystemEntries(temp))
            CallMember(form, "myDelete_myTempFolder", temp)
            ' Names are sorted before comparing because the random pass leaves no fixed order; the
            ' check is that every file came back and no folder stayed.
            Assert.Equal({"a", "b", "c", "d"}, OnDisk(folder).OrderBy(Function(n) n).ToArray())
            Assert.Empty(Directory.GetDirectories(folder))
        End Using
    End Sub

    <Fact>
    Public Sub RenameAndCopyPasses_OnMoreThan200Entries_RunToTheirEnd()
        ' 201 entries go past 200. Three digits keep name order and number order equal: n = 7
        ' gives "f007", and its folder is "df007".
        Dim files As String() = Enumerable.Range(0, 201).Select(Function(n) "f" & n.ToString("000")).ToArray()
        Dim folders As String() = files.Select(Function(n) "d" & n).ToArray()
        Dim folder As String = NewFatFolder(files, folders)
        Using form As myFormMain = ShownAt(folder)
            Dim temp As String = CStr(CallMember(form, "myCreate_myTempFolder", GetMember(form, "myPlaceSort")))
            ' The three passes share one temporary folder, and each must leave it empty with every
            ' entry back in the test folder.
            CallMember(form, "mySortFileSub_Rename", temp)
            CallMember(form, "mySortFileSub_Copy", temp)
            CallMember(form, "mySortFolderSub_Rename", temp)
            Assert.Empty(Directory.GetFileSystemEntries(temp))
            CallMember(form, "myDelete_myTempFolder", temp)
            Assert.Equal(files, OnDisk(folder).OrderBy(Function(n) n).ToArray())
            Assert.Equal(folders, OnDisk(folder, folders:=True).OrderBy(Function(n) n).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Sort_UnchangedOrder_SaysNotSortedAndMovesNothing()
        Dim folder As String = NewFatFolder({"b", "a"})
        Using form As myFormMain = ShownAt(folder)
            ' With the order untouched, mySortFile shows a single box and the disk keeps b, a with
            ' no temporary folder.
            Dim boxes = Answering(DialogResult.OK, Sub() CallMember(form, "mySortFile"))
            Assert.Equal({"並べ替えしていません。"}, boxes)
            Assert.Equal({"b", "a"}, OnDisk(folder))
            Assert.Empty(Directory.GetDirectories(folder))
        End Using
    End Sub

    <Fact>
    Public Sub SortButton_RefusesADriveThatIsNotFat()
        ' A folder beside the stand-in's mount point, on the "/" drive.
        Dim folder As String = Path.Combine(Path.GetDirectoryName(Environment.GetEnvironmentVariable("FILESORTDE_FAT")), "notfat")
        ' This folder is not new on each run, so its order is read from disk rather than assumed.
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "b"), "b")
        File.WriteAllText(Path.Combine(folder, "a"), "a")
        Dim before As String() = OnDisk(folder)
        Using form As myFormMain = ShownAt(folder)
            Dim files As DataGridView = Grid(form, "myDataGridView_File")
            Dim boxes = Answering(DialogResult.OK,
                Sub()
                    ' One move makes the list differ from the disk, so the refusal cannot come
                    ' from an unchanged order.
                    MoveDown(form, files, 0, 1)
                    Member(Of Button)(form, "myButton_Sort").PerformClick()
                End Sub)
            Assert.Single(boxes)
            Assert.Contains("並べ替えは出来ません", boxes(0))
            ' Both the disk and the grid keep the first order, so the list is put back after the
            ' refusal.
            Assert.Equal(before, OnDisk(folder))
            Assert.Equal(before, Names(files))
        End Using
    End Sub

End Class
