' Declares the form's shared record and interop shapes and a set of diagnostic routines that turn
' form state into message-box text. DBfield is the per-item record for files and folders,
' DataGridView_field holds grid selection counters, and the DBT enums and DEV_BROADCAST_VOLUME
' describe Windows device-change notifications. EndControlUpdate turns painting back on by sending
' WM_SETREDRAW with wParam 1 to the control's handle, then forces a Refresh so changes made while
' drawing was off become visible. The info routines only read form fields such as myPlaceSort, the
' file and folder arrays and the grid counters, and they change none of them.
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class myFormMain
    Inherits System.Windows.Forms.Form

    'public構造体
    Public Structure DBfield
        ''' <summary>
        ''' File and folder arrays share this record. The folder dumps read FolderName, while the
        ''' file dumps read FileName and Extension.
        ''' </summary>
        Public SerialNo As Integer          '配列番号
        Public FullPath As String           'ファイルのフルパス
        Public Path As String               'フォルダのパス
        Public FileName As String           'ファイル名
        Public FolderName As String         'フォルダ名
        Public Extension As String          '分類名
        ''' <summary>
        ''' Sizes are Long rather than Integer, so values above 2 GB fit.
        ''' </summary>
        Public FileSize As Long             'ファイルサイズ
        Public FolderSize As Long           'フォルダパスファイル合計サイズ
        Public FileSize_kb As Long          'ファイルサイズ kb
        Public FolderSize_kb As Long        'フォルダパスファイル合計サイズkb
        Public CountFiles As Integer        '複数ファイル数
        Public DateTime_CR As DateTime     '作成日時
        Public DateTime_LW As DateTime     '最終書込日時
        Public DateTime_LA As DateTime     '最終アクセス日時
        Public ItemSelect As Boolean        '選択されている状態か
        Public SortResult As Boolean        'ソートされているか
    End Structure

    '変更通知
    Private Enum DBT As Integer
        ''' <summary>
        ''' Windows passes these codes in wParam of WM_DEVICECHANGE. Arrival and remove-complete are
        ''' the two that report a volume appearing or disappearing.
        ''' </summary>
        DBT_DEVICEARRIVAL = &H8000 ' デバイスが利用できるようになった
        DBT_DEVICEQUERYREMOVE = &H8001 '（アプリケーションからの許可が必要な）デバイスの取り外し要求
        DBT_DEVICEQUERYREMOVEFAILED = &H8002 '（アプリケーションからの許可が必要な）デバイスの取り外し要求（キャンセル）
        DBT_DEVICEREMOVEPENDING = &H8003 'デバイスの取り外し要求
        DBT_DEVICEREMOVECOMPLETE = &H8004 'デバイスが取り外された
    End Enum
    'wParam
    Private Enum DBT_DEVICETYPE As Integer
        ''' <summary>
        ''' Compared with the device-type field at the start of the broadcast structure that lParam
        ''' points to. Only type 2 (volume) has the DEV_BROADCAST_VOLUME layout.
        ''' </summary>
        DBT_DEVICETYPE_OEM = &H0 'デバイスの種類はベンダー定義
        DBT_DEVICETYPE_DEVNODE = &H1 'デバイスは DEV_BROADCAST_DEVNODE 構造体で識別される
        DBT_DEVICETYPE_VOLUME = &H2 'デバイスは DEV_BROADCAST_VOLUME 構造体で識別される
        DBT_DEVICETYPE_PORT = &H3 'デバイスは DEV_BROADCAST_PORT 構造体で識別される
        DBT_DEVICETYPE_NET = &H4 'デバイスは DEV_BROADCAST_NET 構造体で識別される
        DBT_DEVICETYPE_DEVICEINTERFACE = &H5 'デバイスは DEV_BROADCAST_DEVICEINTERFACE 構造体で識別される
        DBT_DEVICETYPE_HANDLE = &H6 'デバイスは DEV_BROADCAST_HANDLE 構造体で識別される
    End Enum
    ''DBT_DEVICE
    <StructLayout(LayoutKind.Sequential)>
    Public Structure DEV_BROADCAST_VOLUME
        ''' <summary>
        ''' Sequential layout with four 32-bit fields matches the Win32 DEV_BROADCAST_VOLUME, so it
        ''' can be marshaled from lParam. dbcv_unitmask has one bit per drive letter starting at A
        ''' in bit 0. For example, a mask of &amp;H4 sets bit 2 and means drive C, and &amp;H8 means
        ''' D.
        ''' </summary>
        Public dbcv_size As UInteger       ' DWORD
        Public dbcv_devicetype As UInteger ' DWORD
        Public dbcv_reserved As UInteger   ' DWORD
        Public dbcv_unitmask As UInteger   ' DWORD
    End Structure
    ''' <summary>
    ''' Selection counters for one grid. myFile_Folder_Info2 reads them from myDataGridView_FileInfo
    ''' and myDataGridView_FolderInfo as stored, without recomputing them from the grids.
    ''' </summary>
    Private Structure DataGridView_field
        'select items
        Public ItemTotal As Integer
        Public ItemSelectTotal As Integer    '選択されたファイル数
        Public ItemIndexFirst As Integer     '選択された最初のインデックス値
        Public ItemIndexLast As Integer      '選択された最後のインデックス値
    End Structure

    'variable
    ''' <summary>
    ''' A wParam of 1 turns drawing back on and 0 suspends it.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB '再描画に関する定数
    ''' <summary>
    ''' Windows sends this message to top-level windows when a device is added or removed. The DBT
    ''' codes above say which of these happened.
    ''' </summary>
    Private Const WM_DEVICECHANGE As Integer = &H219 'デバイス変更通知
    Private Const WM_HSCROLL As Integer = &H114
    Private Const WM_VSCROLL As Integer = &H115

    ''' <summary>
    ''' Sends the message synchronously. HandleRef keeps the control object alive until the native
    ''' call returns, so its handle cannot be released mid-call.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' wBar takes the SB values declared at the end of this class, which match the Win32 constants.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function ShowScrollBar(ByVal hWnd As IntPtr, ByVal wBar As SB, ByVal bShow As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' Controlの再描画の再開
    ''' </summary>
    ''' <param name="control">コントロール名 </param>
    Public Shared Sub EndControlUpdate(ByVal control As Control)
        'ウィンドウのハンドルとWM_SETREDRAWを指定して、
        'SendMessageメソッドを呼び出す
        SendMessage(New HandleRef(control, control.Handle), WM_SETREDRAW, New System.IntPtr(1), IntPtr.Zero)

        'ウィンドウを強制的に再描画
        control.Refresh()
    End Sub
    ''' <summary>
    ''' ツリー情報を出す
    ''' </summary>
    ''' <param name="MessageDisplay">メッセージボックスを表示する場合はTrue</param>
    Private Sub TreeView1_info(Optional ByVal MessageDisplay As Boolean = False)
        Dim resultAll As String
        Dim treeNodes As New TreeNode
        'if null?
        If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
        '選択ツリーのTreeNodeの取得
        treeNodes = Me.TreeView1.SelectedNode

        ' GetNodeCount(False) counts only direct children, not deeper descendants. Level is 0 for
        ' a root node, and Index is the position among siblings.
        resultAll =
        "myPlaceSort = " + myPlaceSort + vbCrLf +
        "選択ノードの情報" + vbCrLf +
        "  Text      = " + treeNodes.Text + vbCrLf +
        "  FullPath  = " + treeNodes.FullPath.ToString + vbCrLf +
        "  Index     = " + treeNodes.Index.ToString + vbCrLf +
        "  Level     = " + treeNodes.Level.ToString + vbCrLf +
        "  GetNodeCount = " + treeNodes.GetNodeCount(False).ToString + vbCrLf +
        "  TreeView  = " + treeNodes.TreeView.ToString

        If MessageDisplay = True Then
        End If
    End Sub
    ''' <summary>
    ''' FILE/FOLDER情報の取得
    ''' </summary>
    ''' <param name="sender">送り手が参照するオブジェクト</param>
    ''' <param name="e">イベント データが含まれる EventArgs。</param>
    Private Sub myFile_Folder_Info(sender As Object, e As EventArgs)
        ' Works in two passes per grid: it first builds one string per row, then shows one
        ' OK/Cancel box per row.
        Dim resultAll As String = ""
        ' One slot per grid row.
        Dim resultFile(myDataGridView_File.RowCount - 1) As String
        ' With a RowCount of 0 the upper bound is -1, which gives an empty array, and the loops
        ' below do not run.
        Dim resultFolder(myDataGridView_Folder.RowCount - 1) As String
        Dim result As DialogResult

        '情報メッセージの出力
        'Files
        For iFile As Integer = 0 To myDataGridView_File.RowCount - 1
            ' Grid row i is read from myFilesInfoSort(i). This relies on the sorted array being in
            ' grid row order and holding at least RowCount entries.
            resultFile(iFile) = "File Info" + vbCrLf + vbCrLf
            ' Shows the size in kB rather than FileSize. The dates use DateTime's default
            ' current-culture formatting.
            resultFile(iFile) = resultFile(iFile) _
        & myFilesInfoSort(iFile).SerialNo & vbCrLf _
        & myFilesInfoSort(iFile).FullPath & vbCrLf _
        & myFilesInfoSort(iFile).Path & vbCrLf _
        & myFilesInfoSort(iFile).FileName & vbCrLf _
        & myFilesInfoSort(iFile).Extension & vbCrLf _
        & myFilesInfoSort(iFile).FileSize_kb & vbCrLf _
        & myFilesInfoSort(iFile).DateTime_CR & vbCrLf _
        & myFilesInfoSort(iFile).DateTime_LW & vbCrLf _
        & myFilesInfoSort(iFile).DateTime_LA

        Next
        'msgboxOut
        For iFile As Integer = 0 To myDataGridView_File.RowCount - 1
            ' Cancel leaves only the file loop, so folder strings are still built and their boxes
            ' still shown.
            result = MessageBox.Show(resultFile(iFile), "", MessageBoxButtons.OKCancel)
            If result = DialogResult.Cancel Then
                Exit For
            End If
        Next

        'Folder
        For iFolder As Integer = 0 To myDataGridView_Folder.RowCount - 1
            resultFolder(iFolder) = "Folder Info" + vbCrLf + vbCrLf
            resultFolder(iFolder) = resultFolder(iFolder) _
        & myFolderInfoSort(iFolder).SerialNo & vbCrLf _
        & myFolderInfoSort(iFolder).FullPath & vbCrLf _
        & myFolderInfoSort(iFolder).Path & vbCrLf _
        & myFolderInfoSort(iFolder).FolderName & vbCrLf _
        & myFolderInfoSort(iFolder).DateTime_CR & vbCrLf _
        & myFolderInfoSort(iFolder).DateTime_LW & vbCrLf _
        & myFolderInfoSort(iFolder).DateTime_LA
        Next
        'msgboxOut
        For iFolder As Integer = 0 To myDataGridView_Folder.RowCount - 1
            ' Cancel here ends the whole method at once.
            result = MessageBox.Show(resultFolder(iFolder), "", MessageBoxButtons.OKCancel)
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' FILE/FOLDER情報の取得2
    ''' </summary>
    ''' <param name="sender">送り手が参照するオブジェクト</param>
    ''' <param name="e">イベント データが含まれる EventArgs。</param>
    Private Sub myFile_Folder_Info2(sender As Object, e As EventArgs)
        ' Gathers both grids' counters into a single message, files first, then folders.
        Dim resultAll As String = ""

        '情報メッセージの出力
        resultAll = "ファイル情報" & vbCrLf &
            "アイテムの総数/ItemTotal = " & myDataGridView_FileInfo.ItemTotal &
                  vbCrLf &
            "選択したアイテムの総数/ItemSerectTotal = " & myDataGridView_FileInfo.ItemSelectTotal &
                  vbCrLf &
            "選択した最初のインデックス値" & myDataGridView_FileInfo.ItemIndexFirst &
                  vbCrLf &
            "選択した最後のインデックス値" & myDataGridView_FileInfo.ItemIndexLast &
                  vbCrLf & vbCrLf &
            "フォルダ情報" & vbCrLf &
            "アイテムの総数/ItemTotal = " & myDataGridView_FolderInfo.ItemTotal &
                  vbCrLf &
            "選択したアイテムの総数/ItemSerectTotal = " & myDataGridView_FolderInfo.ItemSelectTotal &
                  vbCrLf &
            "選択した最初のインデックス値" & myDataGridView_FolderInfo.ItemIndexFirst &
                  vbCrLf &
            "選択した最後のインデックス値" & myDataGridView_FolderInfo.ItemIndexLast

        MessageBox.Show(resultAll)
    End Sub
    ''' <summary>
    ''' FILE/FOLDER情報の取得3
    ''' </summary>
    ''' <remarks>配列の中身の確認用</remarks>
    Private Sub myFile_Folder_Info3()
        ' Lists SerialNo and name for the first entries of the raw, sorted and check arrays of the
        ' active tab, so their orders can be compared side by side.
        Dim resultAll As String = ""
        Dim maxCount As Integer

        '情報メッセージの出力
        Select Case myTabControl.SelectedIndex
            Case 0  'CaseFile
                'maxCount_assy
                If myDataGridView_File.RowCount - 1 < 20 Then
                    maxCount = myDataGridView_File.RowCount - 1
                Else
                    maxCount = 5    '中身を5件表示する
                End If
                resultAll = "配列 / SerialNo  Filename" + vbCrLf
                ' An array of length 0 or 1 is reported as 未設定, so a single-entry array is never
                ' listed.
                If myFilesInfo.Length > 1 Then
                    resultAll = resultAll + "myFilesInfo" + vbCrLf
                    For i As Integer = 0 To maxCount
                        resultAll = resultAll & i.ToString & " / " & myFilesInfo(i).SerialNo & "  " _
                                    & myFilesInfo(i).FileName & vbCrLf
                    Next
                Else
                    resultAll = resultAll + vbCrLf + "myFilesInfo / 未設定" + vbCrLf
                End If
                If myFilesInfoSort.Length > 1 Then
                    resultAll = resultAll + vbCrLf + "myFilesInfoSort" + vbCrLf
                    For i As Integer = 0 To maxCount
                        resultAll = resultAll & i.ToString & " / " & myFilesInfoSort(i).SerialNo & "  " _
                                & myFilesInfoSort(i).FileName & vbCrLf
                    Next

                Else
                    resultAll = resultAll + vbCrLf + "myFilesInfoSort / 未設定" + vbCrLf
                End If
                If myFilesInfoCheck.Length > 1 Then
                    resultAll = resultAll + vbCrLf + "myFilesInfoCheck" + vbCrLf
                    For i As Integer = 0 To maxCount
                        resultAll = resultAll & i.ToString & " / " & myFilesInfoCheck(i).SerialNo & "  " _
                                & myFilesInfoCheck(i).FileName & vbCrLf
                    Next
                Else
                    resultAll = resultAll + vbCrLf + "myFilesInfoCheck / 未設定" + vbCrLf
                End If
            Case 1  'CaseFolder
                ' The folder tab uses a threshold of 5. With 4 rows, maxCount is 3 and all four
                ' are listed. With 6 or more rows, maxCount is 5 and six entries are listed.
                If myDataGridView_Folder.RowCount - 1 < 5 Then
                    maxCount = myDataGridView_Folder.RowCount - 1
                Else
                    maxCount = 5
                End If
                resultAll = "配列 / SerialNo  Foldername" + vbCrLf
                If myFolderInfo.Length > 1 Then
                    resultAll = resultAll + "myFolderInfo" + vbCrLf
                    For i As Integer = 0 To maxCount
                        resultAll = resultAll & i.ToString & " / " & myFolderInfo(i).SerialNo & "  " _
                                    & myFolderInfo(i).FolderName & vbCrLf
                    Next
                Else
                    resultAll = resultAll + vbCrLf + "myFolderInfo / 未設定" + vbCrLf
                End If
                If myFolderInfoSort.Length > 1 Then
                    resultAll = resultAll + vbCrLf + "myFolderInfoSort" + vbCrLf
                    For i As Integer = 0 To maxCount
                        resultAll = resultAll & i.ToString & " / " & myFolderInfoSort(i).SerialNo & "  " _
                                & myFolderInfoSort(i).FolderName & vbCrLf
                    Next
                Else
                    resultAll = resultAll + vbCrLf + "myFolderInfoSort / 未設定" + vbCrLf
                End If
                If myFolderInfoCheck.Length > 1 Then
                    resultAll = resultAll + vbCrLf + "myFolderInfoCheck" + vbCrLf
                    For i As Integer = 0 To maxCount
                        resultAll = resultAll & i.ToString & " / " & myFolderInfoCheck(i).SerialNo & "  " _
                                & myFolderInfoCheck(i).FolderName & vbCrLf
                    Next
                Else
                    resultAll = resultAll + vbCrLf + "myFolderInfoCheck / 未設定" + vbCrLf
                End If
            ' Any tab other than 0 or 1 shows the error box. The final Show then still runs with
            ' resultAll still empty.
            Case Else
                MessageBox.Show("内部エラー/Internal error")
        End Select

        MessageBox.Show(resultAll)
    End Sub
    ''' <summary>
    ''' drive情報を出す
    ''' </summary>
    ''' <param name="MessageDisplay">メッセージボックスを表示する場合はTrue</param>
    Private Sub myDriveInfo(Optional ByVal MessageDisplay As Boolean = False)
        'if null?
        If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
        '選択ノードの情報
        Dim drive As New DriveInfo(myPlaceSort.Substring(0, 1))
        'drive有
        If drive.IsReady = True Then
            ' The drive comes from the first character of myPlaceSort, so "D:\Photos" gives drive
            ' D. The IsReady check matters because DriveFormat and VolumeLabel throw an
            ' IOException on a drive that is not ready, such as an empty card reader. DriveType is
            ' shown as a number, for example 2 for Removable, 3 for Fixed and 5 for CDRom.
            Dim resultAll As String
            resultAll = "myPlaceSort = " + myPlaceSort + vbCrLf +
                " drive.DriveFormat = " + drive.DriveFormat + vbCrLf +
                " drive.VolumeLabel = " + drive.VolumeLabel + vbCrLf +
                " drive.DriveType = " + CStr(CInt(drive.DriveType)) + vbCrLf +    'CInt - Enum の値を Integer 値に明示的に変換
                " drive.DriveFormat = " + drive.DriveFormat + vbCrLf +
                " drive.Name = " + drive.Name + vbCrLf +
                " drive.RootDirectory = " + drive.RootDirectory.ToString

            If MessageDisplay = True Then
            End If
        End If
    End Sub

#Disable Warning IDE0044 ' 読み取り専用は不要
    'ユーザー構造体定義に対するデータグリッドビュー
#Enable Warning IDE0044 ' 読み取り専用は不要
    ''' <summary>
    ''' Values 0 to 3 follow the Win32 scroll-bar selectors. SB_BOTH (3) shows or hides both bars in
    ''' one ShowScrollBar call.
    ''' </summary>
    Private Enum SB As Integer
        SB_HORZ
        SB_VERT
        SB_CTL
        SB_BOTH
    End Enum
End Class
