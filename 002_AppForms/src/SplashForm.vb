''' <summary>
''' 起動画面。Sub Main が起動処理の間 Show で表示します。
''' </summary>
Public Class SplashForm

End Class
