Namespace My

    'アプリケーション フレームワークの開始: メイン フォームを作る
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FileSortDE.myFormMain
        End Sub

    End Class

End Namespace
