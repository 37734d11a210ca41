Imports System.Runtime.InteropServices
Imports FileSortDE

Public Class MainWindowTests

    ''' <summary>
    ''' Fetches the form's drive tree through the same member lookup used for the other controls.
    ''' </summary>
    Private Shared Function Tree(form As myFormMain) As TreeView
        Return Member(Of TreeView)(form, "TreeView1")
    End Function

    Private Shared Sub Raise(control As Object, handler As String, e As EventArgs)
        ' Instance Or NonPublic also finds protected methods inherited from Control, such as
        ' OnMouseWheel. If the name isn't found, method is Nothing and the Invoke below throws.
        Dim method = control.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        method.Invoke(control, {e})
    End Sub

    <Fact>
    Public Sub Browse_ListsFilesAndSubfolders_HiddenOnlyWithTheSetting()
        ' One visible and one dot-prefixed entry of each kind, so each list shows whether hidden
        ' entries are filtered.
        Dim folder As String = NewFatFolder({"b.mp3", ".h.mp3"}, {"sub", ".hid"})
        ' The same folder is opened once with each value of the hidden setting, so one folder
        ' covers both branches.
        For Each hidden As Boolean In {False, True}
            Using form As myFormMain = ShownAt(folder, hidden)
                Dim node As TreeNode = Tree(form).SelectedNode
                ' Expanding fills the node's children, which must list the same subfolders as the
                ' folder grid.
                node.Expand()
                Dim children As String() = node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                Dim files As String() = Names(Grid(form, "myDataGridView_File"))
                Dim folders As String() = Names(Grid(form, "myDataGridView_Folder"))
                If hidden Then
                    Assert.Equal({"b.mp3", ".h.mp3"}, files)
                    Assert.Equal({"sub", ".hid"}, folders)
                    Assert.Equal({"sub", ".hid"}, children)
                Else
                    Assert.Equal({"b.mp3"}, files)
                    Assert.Equal({"sub"}, folders)
                    Assert.Equal({"sub"}, children)
                End If
                ' The status bar is expected to show the selected node's full path.
                Assert.Equal(node.FullPath, Member(Of ToolStripStatusLabel)(form, "ToolStripStatusLabel1").Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub UpButton_HeldDown_RepeatsAfterAPauseAndStopsAtTheFirstRow()
        Dim folder As String = NewFatFolder({"a", "b", "c", "d"})
        Using form As myFormMain = ShownAt(folder)
            Dim files As DataGridView = Grid(form, "myDataGridView_File")
            ' Clear the default selection on the first row so only "d", the last row, is selected.
            files.Rows(0).Selected = False
            files.Rows(3).Selected = True
            Dim up As Button = Member(Of Button)(form, "myButton_Up")
            ' Puts the pointer over the button's centre, so it is over the button for the whole
            ' time it is held.
            Cursor.Position = up.PointToScreen(New Point(up.Width \ 2, up.Height \ 2))
            Dim boxes = Answering(DialogResult.OK,
                Sub()
                    Raise(up, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                    Dim started As Integer = Environment.TickCount
                    ' Pumps messages for 600 ms so timer ticks can run while the button is held.
                    ' "d" needs only three moves to reach row 0, and any further ticks must leave
                    ' it there.
                    Do While Environment.TickCount - started < 600
                        Application.DoEvents()
                        Threading.Thread.Sleep(10)
                    Loop
                    Raise(up, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                End Sub)
            Assert.Empty(boxes)
            ' "d" moved from index 3 to 0 and the other rows each shifted down one place.
            Assert.Equal({"d", "a", "b", "c"}, Names(files))
            Assert.True(files.Rows(0).Selected)
            Assert.Equal(1, files.SelectedRows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FoldersTab_DownMovesTheSelectedRowsUntilTheLastRow_RestoreUndoesIt()
        Dim folder As String = NewFatFolder({}, {"a", "b", "c"})
        Using form As myFormMain = ShownAt(folder)
            ' Tab index 1 is the Folders page, as the language test confirms, so the move acts on
            ' the folder grid.
            Member(Of TabControl)(form, "myTabControl").SelectedIndex = 1
            Dim folders As DataGridView = Grid(form, "myDataGridView_Folder")
            folders.Rows(0).Selected = True
            folders.Rows(1).Selected = True
            Dim boxes = Answering(DialogResult.OK,
                Sub()
                    ' Down moves the selected block {a, b} one row, so c rises above it.
                    CallMember(form, "myDataGridViewItemDown")
                    Assert.Equal({"c", "a", "b"}, Names(folders))
                    ' The block now touches the last row, so a second Down must change nothing.
                    CallMember(form, "myDataGridViewItemDown")
                End Sub)
            Assert.Empty(boxes)
            Assert.Equal({"c", "a", "b"}, Names(folders))
            ' The selection travels with the moved rows, now at indexes 1 and 2.
            Assert.Equal({False, True, True}, folders.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Selected).ToArray())

            ' Restore puts the rows back in the order they were first listed.
            Member(Of Button)(form, "myButton_Restore").PerformClick()
            Assert.Equal({"a", "b", "c"}, Names(folders))
        End Using
    End Sub

    <Fact>
    Public Sub SizeHeader_OrdersByNumber_AndBecomesTheWorkingOrderThatRestoreUndoes()
        Dim folder As String = NewFatFolder({})
        ' New Byte(n * 1024 - 1) holds n * 1024 bytes, for example 10240 for "ten", so the sizes
        ' are 10, 100 and 2 KiB.
        For Each entry In {("ten", 10), ("hundred", 100), ("two", 2)}
            File.WriteAllBytes(Path.Combine(folder, entry.Item1), New Byte(entry.Item2 * 1024 - 1) {})
        Next
        Using form As myFormMain = ShownAt(folder)
            Dim files As DataGridView = Grid(form, "myDataGridView_File")
            ' Column 5 is the Size column. Its header text is checked in the language test.
            files.Sort(New HeaderClick(files, 5))
            ' Sorting by number gives 2 < 10 < 100. Comparing the digits as text would give 10,
            ' 100, 2 instead.
            Assert.Equal({"two", "ten", "hundred"}, Names(files))
            ' The form's myFilesInfoSort array must follow the grid, because the sorted view
            ' becomes the working order.
            Dim working = Member(Of myFormMain.DBfield())(form, "myFilesInfoSort")
            Assert.Equal({"two", "ten", "hundred"}, working.Select(Function(f) f.FileName).ToArray())

            Member(Of Button)(form, "myButton_Restore").PerformClick()
            ' Restore returns to the order the files were first listed, and the working array
            ' follows.
            Assert.Equal({"ten", "hundred", "two"}, Names(files))
            working = Member(Of myFormMain.DBfield())(form, "myFilesInfoSort")
            Assert.Equal({"ten", "hundred", "two"}, working.Select(Function(f) f.FileName).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Orders the rows as a header click does on .NET, by raising the grid's SortCompare event for
    ''' each pair; Mono's DataGridView never raises it.
    ''' </summary>
    Private Class HeaderClick
        Implements IComparer
        ''' <summary>
        ''' The grid whose SortCompare handler does the comparing, and the column whose cells are
        ''' compared.
        ''' </summary>
        Private ReadOnly grid As DataGridView
        Private ReadOnly column As Integer
        Sub New(grid As DataGridView, column As Integer)
            Me.grid = grid
            Me.column = column
        End Sub
        Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim row1 As DataGridViewRow = DirectCast(x, DataGridViewRow), row2 As DataGridViewRow = DirectCast(y, DataGridViewRow)
            ' Builds the same arguments a header click would supply: the column, both cell values
            ' and both row indexes.
            Dim e As New DataGridViewSortCompareEventArgs(grid.Columns(column), row1.Cells(column).Value, row2.Cells(column).Value, row1.Index, row2.Index)
            Raise(grid, "OnSortCompare", e)
            ' If no handler set Handled, SortResult would stay at its default and the sort would
            ' mean nothing.
            Assert.True(e.Handled)
            Return e.SortResult
        End Function
    End Class

    <Fact>
    Public Sub FontWheel_WithCtrl_SizesTheListsAndTreeBetween8And24()
        ' The settings are written before the form opens, with a font size of 23, one step below
        ' the 24 limit.
        WriteSettings(Sub(o)
                          o.myOptionItem.Default_Open_Folder = NewFatFolder({"a"})
                          o.myOptionItem.Font_Size = 23
                      End Sub)
        Using form As myFormMain = ShownMainForm()
            Dim files As DataGridView = Grid(form, "myDataGridView_File")
            Dim drives As TreeView = Tree(form)
            Dim wheel = Sub(delta As Integer, times As Integer)
                            For i As Integer = 1 To times
                                Raise(files, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 5, 5, delta))
                                Raise(drives, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 5, 5, delta))
                            Next
                        End Sub
            ' Without Ctrl the wheel leaves the font alone, so it stays at 23.
            wheel(-120, 3)
            Assert.Equal(23, files.Font.Size)
            ' Holds down a real Ctrl key so that Control.ModifierKeys reports it. The loop waits
            ' up to 2 s for that to happen.
            Process.Start("xdotool", "keydown Control_L").WaitForExit()
            Try
                Dim started As Integer = Environment.TickCount
                Do Until Control.ModifierKeys = Keys.Control OrElse Environment.TickCount - started > 2000
                    Application.DoEvents()
                Loop
                ' Three notches up from 23 stop at 24, the upper limit.
                wheel(120, 3)
                Assert.Equal({24.0F, 24.0F}, {files.Font.Size, drives.Font.Size})
                ' At the largest size the tree switches to the 32-pixel image list.
                Assert.Same(GetMember(form, "ImageList_32px"), drives.ImageList)
                ' Twenty notches down go past the lower limit and stop at 8. The folder grid
                ' follows the file grid.
                wheel(-120, 20)
                Assert.Equal({8.0F, 8.0F, 8.0F}, {files.Font.Size, Grid(form, "myDataGridView_Folder").Font.Size, drives.Font.Size})
                Assert.Same(GetMember(form, "ImageList_16px"), drives.ImageList)
            Finally
                ' Ctrl is released in Finally, so the key is not left held down for later tests
                ' when an assertion fails.
                Process.Start("xdotool", "keyup Control_L").WaitForExit()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LanguageButtons_RelabelTheWindow()
        Using form As myFormMain = ShownAt(NewFatFolder({}))
            Dim sort As Button = Member(Of Button)(form, "myButton_Sort")
            Dim tabs As TabControl = Member(Of TabControl)(form, "myTabControl")
            Member(Of RadioButton)(form, "RadioButton_Eng").PerformClick()
            Assert.Equal("Sort", sort.Text)
            Assert.Equal("Folders", tabs.TabPages(1).Text)
            Assert.Equal("Size", Grid(form, "myDataGridView_File").Columns(5).HeaderText)
            ' Switching back checks that the labels are rewritten each time, not only the first
            ' time.
            Member(Of RadioButton)(form, "RadioButton_Jpn").PerformClick()
            Assert.Equal("並べ替え", sort.Text)
            Assert.Equal("フォルダー", tabs.TabPages(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Drag_MovesTheWindowByTheOffsetFromTheMouseDownPoint()
        Using form As myFormMain = ShownAt(NewFatFolder({}))
            ' Location moves only in the Normal window state.
            form.WindowState = FormWindowState.Normal
            Dim start As Point = form.Location
            ' Each part gets a press at (10, 10) and a move to (30, 25), an offset of (20, 15).
            ' Both parts together move the window by (40, 30).
            For Each name As String In {"Panel2", "GroupBox_Language"}
                Dim part As Control = Member(Of Control)(form, name)
                Raise(part, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
                Raise(part, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 30, 25, 0))
            Next
            Assert.Equal(New Point(start.X + 40, start.Y + 30), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub DeviceChange_RebuildsTheDriveTreeAndKeepsTheFolderSelected()
        Dim folder As String = NewFatFolder({"a"})
        Using form As myFormMain = ShownAt(folder)
            Dim before As TreeNode = Tree(form).Nodes(0)
            ' The struct is marshalled into unmanaged memory so WndProc can read it through
            ' lParam. dbcv_size is set to its marshalled size.
            Dim volume As New myFormMain.DEV_BROADCAST_VOLUME With {.dbcv_devicetype = 2, .dbcv_unitmask = &H10}
            volume.dbcv_size = CUInt(Marshal.SizeOf(volume))
            Dim lParam As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(volume))
            Try
                Marshal.StructureToPtr(volume, lParam, False)
                CallMember(form, "WndProc", Message.Create(form.Handle, &H219, New IntPtr(&H8000), lParam))
            Finally
                ' Freed in Finally so the memory is released even if WndProc throws.
                Marshal.FreeHGlobal(lParam)
            End Try
            ' A different first root node shows that the tree was rebuilt, not kept.
            Assert.NotSame(before, Tree(form).Nodes(0))
            ' TreeView paths use backslash separators, so they are turned into slashes before
            ' comparing with the folder path.
            Assert.Equal(folder, Tree(form).SelectedNode.FullPath.Replace("\", "/"))
            ' After the rebuild the file grid still lists the folder's contents.
            Assert.Equal({"a"}, Names(Grid(form, "myDataGridView_File")))
        End Using
    End Sub

End Class
