Imports System.Reflection
Imports FileSortDE

''' <summary>
''' Reaches the forms' private members, makes folders on the FAT stand-in, writes the settings
''' file through the Options form's own writer and answers the message boxes a path shows.
''' </summary>
Friend Module TestSupport

    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private folderCount As Integer

    Function GetMember(target As Object, name As String) As Object
        Dim field As FieldInfo = target.GetType().GetField(name, Members)
        If field IsNot Nothing Then Return field.GetValue(target)
        Return target.GetType().GetProperty(name, Members).GetValue(target)
    End Function

    Function Member(Of T)(target As Object, name As String) As T
        Return DirectCast(GetMember(target, name), T)
    End Function

    Function CallMember(target As Object, name As String, ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, Members).Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Function

    Function Grid(form As myFormMain, name As String) As DataGridView
        Return Member(Of DataGridView)(form, name)
    End Function

    ''' <summary>Column 2 (the name) of every row, in the grid's order.</summary>
    Function Names(grid As DataGridView) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
    End Function

    ''' <summary>What the FAT stand-in lists in the folder, in directory-entry order.</summary>
    Function OnDisk(folder As String, Optional folders As Boolean = False) As String()
        Dim entries As String() = If(folders, Directory.GetDirectories(folder), Directory.GetFiles(folder))
        Return entries.Select(Function(p) Path.GetFileName(p)).ToArray()
    End Function

    ''' <summary>
    ''' A new folder on the FAT stand-in mounted at FILESORTDE_FAT, with files (their name as
    ''' content) and subfolders made in the order given.
    ''' </summary>
    Function NewFatFolder(files As String(), Optional folders As String() = Nothing) As String
        Dim root As String = Environment.GetEnvironmentVariable("FILESORTDE_FAT")
        Assert.False(String.IsNullOrEmpty(root), "FILESORTDE_FAT names no mounted FAT stand-in")
        folderCount += 1
        Dim folder As String = Path.Combine(root, "T" & Process.GetCurrentProcess().Id & "_" & folderCount)
        Directory.CreateDirectory(folder)
        For Each name As String In files
            File.WriteAllText(Path.Combine(folder, name), name)
        Next
        For Each name As String In If(folders, {})
            Directory.CreateDirectory(Path.Combine(folder, name))
        Next
        Return folder
    End Function

    ''' <summary>Writes FileSortDE_Setting.xml with the defaults and the changes given.</summary>
    Sub WriteSettings(change As Action(Of myFormOption))
        Using options As New myFormOption()
            options.mySetting_defaultSet()
            change(options)
            options.myXmlWriteSetting()
        End Using
    End Sub

    Function SettingsFile() As String
        Return Path.Combine(Path.GetDirectoryName(GetType(myFormOption).Assembly.Location), "FileSortDE_Setting.xml")
    End Function

    ''' <summary>
    ''' Runs action, answering each message box it shows with answer, and hands the Options dialog
    ''' to inDialog once it is shown; returns the message boxes' texts.
    ''' </summary>
    Function Answering(answer As DialogResult, action As Action, Optional inDialog As Action(Of myFormOption) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                            texts.Add(CStr(GetMember(box, "msgbox_text")))
                            box.DialogResult = answer
                        ElseIf inDialog IsNot Nothing AndAlso TypeOf box Is myFormOption AndAlso box.Visible Then
                            Dim handOver As Action(Of myFormOption) = inDialog
                            inDialog = Nothing
                            box.BeginInvoke(handOver, box)
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

    ''' <summary>A main window made and shown as the program shows it, so its Load runs.</summary>
    Function ShownMainForm() As myFormMain
        Dim form As New myFormMain()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>The main window shown with folder as its default folder in the settings.</summary>
    Function ShownAt(folder As String, Optional hidden As Boolean = False) As myFormMain
        WriteSettings(Sub(o)
                          o.myOptionItem.Default_Open_Folder = folder
                          o.myOptionItem.Hidden_FilesFolders_Recognize = hidden
                      End Sub)
        Return ShownMainForm()
    End Function

End Module
