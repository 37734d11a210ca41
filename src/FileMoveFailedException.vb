Option Explicit On
''' <summary>
''' ファイル移動失敗 
''' 例外クラス
''' </summary>
Public Class FileMoveFailedException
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
