Imports System.Xml.Linq
Imports FileSortDE

Public Class OptionTests

    Private Shared Sub AssertDefaults(form As myFormMain)
        Assert.Equal(
            {"", "False", "False", "200", "100", "1000", "600", "False", "Meiryo UI", "Regular", "10", "250", "0"},
            {"Default_Open_Folder", "Last_Open_Folder_Switch", "Hidden_FilesFolders_Recognize", "Default_Position_x", "Default_Position_y",
             "Default_Size_x", "Default_Size_y", "Default_Size_Full", "Font_Type", "Font_Style", "Font_Size", "TreeView_width", "myLanguageNo"}.
                Select(Function(name) CStr(GetMember(form, name))).ToArray())
    End Sub

    <Fact>
    Public Sub Start_WithoutTheSettingsFile_SaysSoAndOpensTheProgramsFolderWithTheDefaults()
        ' Deleting the settings file leaves the start with nothing to read. The other tests here
        ' write that file through WriteSettings, so this test must remove it itself.
        File.Delete(SettingsFile())
        Dim form As myFormMain = Nothing
        ' form is assigned inside the action so that ShownMainForm runs while Answering's timer is
        ' ticking. The timer answers OK to the message box shown during Load, so the form is only
        ' ready once Answering returns.
        Dim boxes = Answering(DialogResult.OK, Sub() form = ShownMainForm())
        Using form
            Assert.Equal({"FileSortDE_Setting.xmlを読み込めませんでした。" & vbCrLf & "[設定]ボタンを押して作成してください。"}, boxes)
            AssertDefaults(form)
            ' SettingsFile builds its path from the assembly's folder. That folder is the
            ' program's folder, so with no settings the tree should select it and the file grid
            ' should list the program's own FileSortDE.exe.
            Dim programFolder As String = Path.GetDirectoryName(SettingsFile())
            ' FullPath joins node texts with backslashes, so it is turned into "/" to match the
            ' slash-separated path.
            Assert.Equal(programFolder, Member(Of TreeView)(form, "TreeView1").SelectedNode.FullPath.Replace("\", "/"))
            Assert.Contains("FileSortDE.exe", Names(Grid(form, "myDataGridView_File")))
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithABadValue_FallsBackToAllTheDefaults()
        ' Each pair puts one value that cannot be read as its type into an otherwise complete
        ' file: "yes" for a Boolean, "12pt" for a number. TreeView_width 300 and LanguageNo 1
        ' differ from the defaults 250 and 0, so AssertDefaults proves the good values were
        ' dropped as well.
        For Each bad In {("Last_Open_Folder_Switch", "yes"), ("Font_Size", "12pt")}
            WriteSettings(Sub(o)
                              o.myOptionItem.TreeView_width = 300
                              o.myOptionItem.LanguageNo = 1
                          End Sub)
            ' The bad text is written by editing the XML that WriteSettings has just saved, so
            ' exactly one element is wrong.
            Dim xml As XDocument = XDocument.Load(SettingsFile())
            xml.Root.Element(bad.Item1).Value = bad.Item2
            xml.Save(SettingsFile())
            Dim form As New myFormMain()
            ' The form is never shown; myReadXmlValue is called directly, so only the read is
            ' tested, and Answering dismisses its one box.
            Dim boxes = Answering(DialogResult.OK, Sub() CallMember(form, "myReadXmlValue"))
            Assert.Equal({"FileSortDE_Setting.xmlを読み込めませんでした。" & vbCrLf & "[設定]ボタンを押して作成してください。"}, boxes)
            AssertDefaults(form)
        Next
    End Sub

    <Fact>
    Public Sub OptionsOk_AfterAChange_WritesEveryElementAndTheWindowAppliesIt()
        Dim folder As String = NewFatFolder({"a"})
        Using form As myFormMain = ShownAt(folder)
            ' Yes answers the save question. The dialog lambda is handed the Options form by
            ' BeginInvoke once it is visible, and it runs only once.
            Dim boxes = Answering(DialogResult.Yes,
                Sub() Member(Of Button)(form, "myButton_Option").PerformClick(),
                Sub(dialog)
                    Member(Of RadioButton)(dialog, "RadioButton_Eng").Checked = True
                    Member(Of NumericUpDown)(dialog, "NumericUpDown_TreeViewWidth").Value = 320
                    Member(Of Button)(dialog, "Button_Ok").PerformClick()
                End Sub)
            Assert.Equal({"Do you want to save your changes?"}, boxes)

            Dim saved As XElement = XDocument.Load(SettingsFile()).Root
            ' The saved file must hold all fourteen elements in this exact order, Last_Open_Folder
            ' included, although AssertDefaults does not read it.
            Assert.Equal(
                {"Default_Open_Folder", "Last_Open_Folder", "Last_Open_Folder_Switch", "Hidden_FilesFolders_Recognize", "Default_Position_x",
                 "Default_Position_y", "Default_Size_x", "Default_Size_y", "Default_Size_Full", "Font_Type", "Font_Style", "Font_Size",
                 "TreeView_width", "LanguageNo"},
                saved.Elements().Select(Function(e) e.Name.LocalName).ToArray())
            ' The default folder is still the one ShownAt wrote, while the width and LanguageNo 1
            ' come from the dialog's English choice.
            Assert.Equal({folder, "320", "1"}, {saved.Element("Default_Open_Folder").Value, saved.Element("TreeView_width").Value, saved.Element("LanguageNo").Value})

            ' The window applies the change at once: English button text, splitter at 320, and the
            ' file list reloaded with "a".
            Assert.Equal("Sort", Member(Of Button)(form, "myButton_Sort").Text)
            Assert.Equal(320, Member(Of SplitContainer)(form, "SplitContainer1").SplitterDistance)
            Assert.Equal({"a"}, Names(Grid(form, "myDataGridView_File")))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsReset_PutsTheDefaultsBack_AndCancelWritesNothing()
        Dim folder As String = NewFatFolder({"a"})
        ' Each value differs from its default, so the later check shows Reset replaced it in the
        ' dialog without touching the file.
        WriteSettings(Sub(o)
                          o.myOptionItem.Default_Open_Folder = folder
                          o.myOptionItem.TreeView_width = 300
                          o.myOptionItem.LanguageNo = 1
                      End Sub)
        Dim before As String = File.ReadAllText(SettingsFile())
        Using form As myFormMain = ShownMainForm()
            Dim shownInDialog As (Width As Decimal, Japanese As Boolean, Folder As String) = Nothing
            Dim boxes = Answering(DialogResult.OK,
                Sub() Member(Of Button)(form, "myButton_Option").PerformClick(),
                Sub(dialog)
                    ' Changing the width before Reset shows Reset also overwrites a value edited
                    ' in the dialog, not only the loaded 300.
                    Member(Of NumericUpDown)(dialog, "NumericUpDown_TreeViewWidth").Value = 350
                    Member(Of Button)(dialog, "Button_Reset").PerformClick()
                    ' The values are read inside the lambda, before Cancel closes the dialog.
                    shownInDialog = (Member(Of NumericUpDown)(dialog, "NumericUpDown_TreeViewWidth").Value,
                                     Member(Of RadioButton)(dialog, "RadioButton_Jpn").Checked,
                                     Member(Of TextBox)(dialog, "myTextBox_DefaultFolder").Text)
                    Member(Of Button)(dialog, "Button_Cancel").PerformClick()
                End Sub)
            ' Cancel raises no message box, unlike Ok with its save question.
            Assert.Empty(boxes)
            Assert.Equal((250D, True, ""), shownInDialog)
            ' The file is byte-for-byte unchanged, and the window keeps 300 and the English "Sort"
            ' from the saved LanguageNo 1.
            Assert.Equal(before, File.ReadAllText(SettingsFile()))
            Assert.Equal(300, Member(Of SplitContainer)(form, "SplitContainer1").SplitterDistance)
            Assert.Equal("Sort", Member(Of Button)(form, "myButton_Sort").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_WithOpenThePreviousFolder_SavesTheCurrentFolder_AndTheNextStartOpensIt()
        Dim root As String = NewFatFolder({}, {"first", "second"})
        WriteSettings(Sub(o)
                          o.myOptionItem.Default_Open_Folder = Path.Combine(root, "first")
                          o.myOptionItem.Last_Open_Folder_Switch = True
                      End Sub)
        Dim second As String
        Using form As myFormMain = ShownMainForm()
            Dim tree As TreeView = Member(Of TreeView)(form, "TreeView1")
            ' The sibling "second" is reached through the parent of the node the start selected.
            ' Single throws unless exactly one node has that text.
            tree.SelectedNode = tree.SelectedNode.Parent.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "second")
            ' myPlaceSort is read after the new selection, and its raw string is what the file
            ' must hold after exit.
            second = CStr(GetMember(form, "myPlaceSort"))
            ' The exit button must both save Last_Open_Folder and dispose the form.
            Member(Of Button)(form, "myButton_Exit").PerformClick()
            Assert.True(form.IsDisposed)
        End Using
        Assert.Equal(second, XDocument.Load(SettingsFile()).Root.Element("Last_Open_Folder").Value)
        Using form As myFormMain = ShownMainForm()
            ' With the switch on, the next start opens the saved "second" instead of
            ' Default_Open_Folder "first".
            Assert.Equal(Path.Combine(root, "second"), Member(Of TreeView)(form, "TreeView1").SelectedNode.FullPath.Replace("\", "/"))
        End Using
    End Sub

End Class
