Namespace cls共通

    ''' <summary>
    ''' 消費税クラス: この画面では作成するだけ。
    ''' </summary>
    Public Class mclsTAX
    End Class

End Namespace
