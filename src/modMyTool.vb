Imports System.Globalization

''' <summary>
''' 画面共通の道具: 数値への変換とカレンダー入力。
''' </summary>
Module modMyTool

    ''' <summary>
    ''' 区切り ("/" ",") を除いた文字が表す整数 ("2026/12/15" → 20261215)。数値でなければ 0。
    ''' </summary>
    Public Function fncCheck_CInt(ByVal strText As String) As Integer
        Dim intRet As Integer
        ' TryParse accepts a sign and surrounding spaces, so "-12" gives -12. A value past the
        ' Integer range fails and falls to 0.
        If Integer.TryParse(Replace(Replace(strText, "/", ""), ",", ""), intRet) Then
            Return intRet
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 日付項目 (yyyy/MM/dd) のカレンダー。項目が日付でなければ今日から開く。
    ''' 選ばれた日は yyyy/MM/dd で項目に入り、mFrmMCalender.mblnOutFlag が True になる。
    ''' </summary>
    Public Sub subShowCalendar(ByVal sender As Object)
        Dim ctl As Control = CType(sender, Control)
        Dim dte As Date
        ' "2026/12/15" gives 20261215, which formats to "20261215" and parses. "2026/1/5" gives
        ' "00202615", which fails, and text that is not a number gives "00000000", which also
        ' fails; both open on today.
        If Not Date.TryParseExact(fncCheck_CInt(ctl.Text).ToString("00000000"), "yyyyMMdd", _
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, dte) Then
            dte = Today
        End If

        ' mFrmMCalender is the default form instance, so mdteDate and mblnOutFlag carry over
        ' between calls.
        mFrmMCalender.mdteDate = dte
        mFrmMCalender.ShowDialog()
        If mFrmMCalender.mblnOutFlag Then
            ' InvariantCulture keeps "/" as the separator, since "/" in a custom format otherwise
            ' stands for the current culture's date separator.
            ctl.Text = mFrmMCalender.mdteDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
        End If
    End Sub

End Module
