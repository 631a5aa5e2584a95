''' <summary>
''' カレンダー: mdteDate の日から開き、決定 (Enter) で選んだ日を mdteDate に返す (mblnOutFlag = True)。
''' </summary>
Public Class mFrmMCalender
    Inherits Form

    Public mblnOutFlag As Boolean   'True=日付選択あり
    Public mdteDate As Date         '開始日 → 選択日

    ''' <summary>
    ''' With MaxSelectionCount = 1, SelectionStart is the single day chosen.
    ''' </summary>
    Friend calMonth As New MonthCalendar With {.Name = "calMonth", .Location = New Point(8, 8), .MaxSelectionCount = 1}
    Friend WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "決定"}
    Friend btnExit As New Button With {.Name = "btnExit", .Text = "戻る", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "カレンダー"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        ' The buttons sit 8 pixels below the calendar, and the client size adds an 8-pixel margin
        ' past the rightmost and lowest controls.
        btnOK.Location = New Point(8, calMonth.Bottom + 8)
        btnExit.Location = New Point(btnOK.Right + 8, btnOK.Top)
        Me.ClientSize = New Size(Math.Max(calMonth.Right, btnExit.Right) + 8, btnOK.Bottom + 8)
        Me.Controls.AddRange(New Control() {calMonth, btnOK, btnExit})
        ' Enter clicks btnOK. Esc or btnExit closes the form through its Cancel DialogResult and
        ' leaves mdteDate and mblnOutFlag untouched.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnExit
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            ' The flag is reset on every showing because the same instance is reused, so an
            ' earlier OK would otherwise still read True after a cancel.
            mblnOutFlag = False
            calMonth.SetDate(mdteDate)
            Me.ActiveControl = calMonth
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        mdteDate = calMonth.SelectionStart
        mblnOutFlag = True
        ' Setting DialogResult closes a modal form, so no Close call is needed.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
