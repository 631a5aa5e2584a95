Namespace cls共通

    ''' <summary>
    ''' パスワード入力: OK (Enter) で入力値を mintPassWord に返す。表示のたびに消去。
    ''' </summary>
    Public Class mFrmPassWord
        Inherits Form

        ''' <summary>
        ''' Holds 0 when the dialog opens, and also when the typed text is not an integer.
        ''' </summary>
        Public mintPassWord As Integer

        ''' <summary>
        ''' MaxLength 9 keeps any all-digit input at or below 999,999,999, which fits in an Integer.
        ''' </summary>
        Friend txtPassWord As New TextBox With {.Name = "txtPassWord", .PasswordChar = "*"c, .MaxLength = 9, .Location = New Point(12, 32), .Width = 200}
        Friend WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(56, 66)}
        ''' <summary>
        ''' Because DialogResult is Cancel, clicking this button closes a modal dialog with no extra
        ''' code.
        ''' </summary>
        Friend btnExit As New Button With {.Name = "btnExit", .Text = "戻る", .Location = New Point(137, 66), .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Me.Text = "パスワード"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(224, 100)
            Me.Controls.Add(New Label With {.Text = "パスワードを入力して下さい", .Location = New Point(12, 10), .AutoSize = True})
            Me.Controls.AddRange(New Control() {txtPassWord, btnOK, btnExit})
            ' Enter presses OK and Escape presses 戻る.
            Me.AcceptButton = btnOK
            Me.CancelButton = btnExit
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Me.Visible Then
                ' The same instance can be shown many times, so the result and the typed text are
                ' cleared on each show.
                mintPassWord = 0
                txtPassWord.Text = ""
                Me.ActiveControl = txtPassWord
            End If
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            ' Input that is not an integer leaves mintPassWord at 0, and the dialog still closes
            ' with OK.
            Integer.TryParse(txtPassWord.Text, mintPassWord)
            Me.DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
