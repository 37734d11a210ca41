Option Explicit On
''' <summary> 
''' フォルダ作成失敗例外クラス
''' </summary>
Public Class FolderCreateFailedException
    Inherits ApplicationException
    ''' <summary> 
    ''' コンストラクタ
    ''' </summary> 
    ''' <param name="Message">例外メッセージ</param> 
    Public Sub New(ByVal Message As String)
        ' Only the message goes to the base class, and no inner exception is chained.
        MyBase.New(Message)
    End Sub
End Class
