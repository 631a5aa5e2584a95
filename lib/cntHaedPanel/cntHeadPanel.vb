Namespace cntHaedPanel

    ''' <summary>
    ''' 画面ヘッダー: タイトル、システム名、版、店舗・端末・担当者。
    ''' mcntHP_NAME 0 タイトル 1 システム名 2 版 3,4 店舗 5,6 端末 7 担当者 8 コード 9 氏名
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        ''' <summary>
        ''' Fill these entries and then call mcntHP_Disp; the labels do not update by themselves.
        ''' </summary>
        Public mcntHP_NAME(9) As String
        Private mlblNAME(9) As Label

        Public Sub New()
            Me.Font = New Font(Me.Font.FontFamily, 12)
            '               ﾀｲﾄﾙ ｼｽﾃﾑ  版  店舗  CD  端末  No  担当  CD   氏名
            Dim x() As Integer = {10, 10, 220, 640, 740, 640, 740, 640, 740, 820}
            ' x, y and w are parallel arrays indexed by label number. For example, index 9 is
            ' placed at (820, 64) with width 190.
            Dim y() As Integer = {22, 4, 4, 8, 8, 36, 36, 64, 64, 64}
            Dim w() As Integer = {620, 200, 200, 100, 260, 100, 260, 100, 80, 190}
            For i As Integer = 0 To 9
                mlblNAME(i) = New Label With {.AutoSize = False, .Location = New Point(x(i), y(i)), _
                                              .Size = New Size(w(i), If(i = 0, 40, 24))}
                Me.Controls.Add(mlblNAME(i))
            Next
            mlblNAME(0).Font = New Font(Me.Font.FontFamily, 20, FontStyle.Bold)
            Me.Size = New Size(1013, 96)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 9
                ' All ten labels are overwritten, so a blank entry clears its label.
                mlblNAME(i).Text = mcntHP_NAME(i)
            Next
        End Sub

    End Class

End Namespace
