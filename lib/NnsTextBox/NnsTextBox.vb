Namespace NnsTextBox

    ''' <summary>
    ''' 入力モード付きテキストボックス: 数値・日付の範囲チェック、日付の書式表示、入力文字の制限、
    ''' Enter で次項目へ、入場時の全選択。
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            Int_type
            Normal
        End Enum

        Public Enum USE_MODE
            NUM
            Number
            [DATE]
            NON
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsMode As USE_MODE = USE_MODE.NON
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean = True
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        '全項目共通の離脱チェック（画面が F1/F3 等のマウス押下中に切る）
        Public Shared Property NnsExitCheckSh As Boolean = True

        '離脱時チェック（空欄はエラーにしない）
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            ' Empty text is accepted without any check. Every mode other than NON goes through the
            ' same numeric parse, with slashes removed first. For example, "2024/01/05" becomes
            ' 20240105 and must fall between NnsMinValue and NnsMaxValue. Both bounds default to
            ' 0, so they must be set before any non-zero value can pass.
            If NnsMode <> USE_MODE.NON AndAlso Text <> "" Then
                Dim decVal As Decimal
                Dim blnOK As Boolean = Decimal.TryParse(Text.Replace("/", ""), decVal) _
                                       AndAlso NnsMinValue <= decVal AndAlso decVal <= NnsMaxValue
                If blnOK AndAlso NnsMode = USE_MODE.DATE Then
                    '実在日付か、最大値（9999/99/99）
                    Dim dtm As Date
                    ' A value equal to NnsMaxValue is accepted as a valid date. Any other value
                    ' must form a real calendar date when read as yyyyMMdd under the invariant
                    ' culture.
                    blnOK = decVal = NnsMaxValue OrElse Date.TryParseExact(decVal.ToString, "yyyyMMdd", _
                                Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm)
                    ' After a successful date check, the text is rewritten through NnsFormat, so
                    ' the user sees the display form.
                    If blnOK Then Text = Format(decVal, NnsFormat)
                End If
                ' The message and the cancel only happen when both this box's flag and the shared
                ' flag are on. With either flag off, bad input is left as typed and focus is
                ' allowed to leave.
                If Not blnOK AndAlso NnsExitCheck AndAlso NnsExitCheckSh Then
                    MessageBox.Show(NnsMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Cancel keeps focus in this box, so the user cannot leave until the value is
                    ' corrected or cleared.
                    e.Cancel = True
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        '入力文字の制限（数値は数字のみ、バイト数は全角を 2 と数える）
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim c As Char = e.KeyChar
            ' Control characters such as Backspace always pass, so the user can still delete text
            ' in any mode.
            If Not Char.IsControl(c) Then
                ' In any mode other than NON, only digits are accepted. "-" passes only when
                ' Nnsﾏｲﾅｽ is on, and "." only when NnsDecimal is above 0.
                If NnsMode <> USE_MODE.NON AndAlso Not ((c >= "0"c AndAlso c <= "9"c) _
                        OrElse (c = "-"c AndAlso Nnsﾏｲﾅｽ) OrElse (c = "."c AndAlso NnsDecimal > 0)) Then
                    e.Handled = True
                ElseIf fncByte(Text) - fncByte(SelectedText) + fncByte(c) > NnsMaxByte Then
                    e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Private Shared Function fncByte(ByVal str As String) As Integer
            Dim intLen As Integer = 0
            For Each c As Char In str
                '半角（ASCII・半角カナ）は 1
                intLen += If(c < ChrW(&H80) OrElse (c >= ChrW(&HFF61) AndAlso c <= ChrW(&HFF9F)), 1, 2)
            Next
            Return intLen
        End Function

        'Tab も KeyDown に通す（画面側が Keys.Tab を見る）
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            ' The Shift bit is masked off, so both Tab and Shift+Tab reach OnKeyDown instead of
            ' being used by the form's own tab navigation. Ctrl+Tab does not match.
            If (keyData And Not Keys.Shift) = Keys.Tab Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        '項目の KeyDown の後で、まだフォーカスがあれば次項目へ
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            ' The base call runs first, so the screen's KeyDown handler sees the key before this
            ' box moves focus. The handler can stop the move by setting Handled or by moving focus
            ' itself.
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Tab Then
                ' Tab always moves to the next control, while Enter moves only when NnsNextFocus
                ' is on. Holding Shift reverses the direction.
                If Not e.Handled AndAlso Focused AndAlso (NnsNextFocus OrElse e.KeyCode = Keys.Tab) _
                        AndAlso FindForm() IsNot Nothing Then
                    FindForm().SelectNextControl(Me, Not e.Shift, True, True, True)
                End If
                ' Both keys are suppressed even when focus does not move, so no KeyPress follows
                ' for Enter or Tab.
                e.SuppressKeyPress = True
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If NnsSelAll Then SelectAll()
        End Sub

    End Class

End Namespace
