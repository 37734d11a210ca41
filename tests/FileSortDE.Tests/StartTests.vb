Imports FileSortDE

Public Class StartTests

    <Fact>
    Public Sub Start_OpensTheDefaultFolderAndListsItsFilesAndFolders()
        Dim folder As String = NewFatFolder({"c.mp3", "a.mp3", "b.mp3"}, {"sub1"})
        Using form As myFormMain = ShownAt(folder)
            Dim tree As TreeView = Member(Of TreeView)(form, "TreeView1")
            Assert.Equal(folder, tree.SelectedNode.FullPath.Replace("\", "/"))
            ' Files are listed in the order created, c, a, b, not by name; the folder grid holds
            ' only sub1.
            Assert.Equal({"c.mp3", "a.mp3", "b.mp3"}, Names(Grid(form, "myDataGridView_File")))
            Assert.Equal({"sub1"}, Names(Grid(form, "myDataGridView_Folder")))
        End Using
    End Sub

End Class
