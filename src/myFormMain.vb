' On load, the form takes the first command-line argument as a folder to open, then calls
' myReadXmlValue and myInitializemyFormMain. The argument step stores the path in myArgOpenFolder
' and sets myArgOpenFolderFlag only when myCheckExistFolder returns a non-empty result. Otherwise
' the path stays empty and the flag keeps its default False. The argument is read first, so the
' flag and path are already set when the other two methods run.
Option Strict On

Partial Public Class myFormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls are declared WithEvents so that Handles clauses in the class can attach their event
    ''' handlers.
    ''' </summary>
    Friend WithEvents test2 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ImageList_16px As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents myTabControl As System.Windows.Forms.TabControl
    Friend WithEvents myTabPage_File As System.Windows.Forms.TabPage
    Friend WithEvents myDataGridView_File As System.Windows.Forms.DataGridView
    Friend WithEvents myTabPage_Folder As System.Windows.Forms.TabPage
    Friend WithEvents myDataGridView_Folder As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents myButton_Restore As System.Windows.Forms.Button
    Friend WithEvents myButton_Sort As System.Windows.Forms.Button
    Friend WithEvents myButton_Option As System.Windows.Forms.Button
    Friend WithEvents myButton_Down As System.Windows.Forms.Button
    Friend WithEvents myButton_Exit As System.Windows.Forms.Button
    Friend WithEvents myButton_Up As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ImageList_32px As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SerialNoFolder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListNo2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolderName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateTimeFolder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolderSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CountFiles As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dummy2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox_Language As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Jpn As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Eng As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SerialNoFile As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateTimeFile As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Extension As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

    '初期開封フォルダOpen指定
    Private myArgOpenFolderFlag As Boolean
    ''' <summary>
    ''' Folder path taken from the command line; stays empty when no accepted folder argument was
    ''' given.
    ''' </summary>
    Private myArgOpenFolder As String


    'FormのLoad(最初の表示の直前に起こる)
    Private Sub myFormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This must run before the two calls below, so that the path and flag are set when they
        ' execute.
        myArgOpenFolder = Me.myArgumentGet

        myReadXmlValue()
        myInitializemyFormMain()

    End Sub


    ''' <summary>
    ''' Returns the first user argument when myCheckExistFolder accepts it, otherwise an empty
    ''' string; any further arguments are ignored.
    ''' </summary>
    Private Function myArgumentGet() As String

        Dim Args(0) As String
        Dim strOpenFolder As String = ""
        Dim CommandArgs() As String

        Try
            CommandArgs = Environment.GetCommandLineArgs
            ' Element 0 of GetCommandLineArgs is the program itself, so an upper bound of 0 means
            ' no argument was passed; for "app.exe C:\Data" the bound is 1 and Args(1) is
            ' "C:\Data".
            If CommandArgs.GetUpperBound(0) <> 0 Then
                ReDim Args(CommandArgs.GetUpperBound(0))

                '配列に値をコピー
                For i As Integer = 0 To CommandArgs.GetUpperBound(0)
                    Args(i) = CommandArgs(i)
                Next

                ' Only index 1 is checked; a rejected path leaves strOpenFolder empty and the flag
                ' unchanged.
                If myCheckExistFolder(Args(1)) <> "" Then
                    strOpenFolder = Args(1)
                    myArgOpenFolderFlag = True
                End If
            End If

        Catch ex As Exception
            ' Any exception is shown to the user, and the function still returns whatever
            ' strOpenFolder holds, which is empty unless the folder was already accepted.
            MessageBox.Show(ex.ToString)
        End Try

        Return strOpenFolder

    End Function


End Class
