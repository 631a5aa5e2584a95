Imports System.Reflection

''' <summary>F3 中止 and Shift (second key row), and the rules of the key panel and the date field.</summary>
Public Class ControlTests

    ''' <summary>Commits the header of a new discount for store 2 and enters the given parts of maker 1.</summary>
    Private Shared Sub NewDiscount(s As Screen, ParamArray parts() As String)
        ' The five entries fill store 2, discount number 12, the name and rate 10. The last one
        ' types nothing on the start date, so its default stays, and that Enter runs the header
        ' check that moves focus to the sheet.
        For Each text As String In {"2", "12", "冬のセール", "10", ""}
            s.Type(text)
            s.Key(Keys.Return)
        Next
        ' Each part takes maker 1, the part number and three Enters, ending on a new blank row, so
        ' one part gives MaxMRows 2, as the F3 test checks.
        For Each part As String In parts
            s.Type("1") : s.Key(Keys.Return)
            s.Type(part) : s.Key(Keys.Return)
            s.Key(Keys.Return) : s.Key(Keys.Return) : s.Key(Keys.Return)   ' 割引率, 対象外, 削除
        Next
    End Sub

    ''' <summary>The caption of the panel's button i (1..12).</summary>
    Private Shared Function Caption(s As Screen, i As Integer) As String
        ' Replacing the CrLf lets a two-line caption be compared as one string, such as "F1 終了".
        Return s.Ui(Function() s.Form.CntFP.Controls(i).Text.Replace(vbCrLf, " "))
    End Function

    ''' <summary>Presses the panel's button i with the mouse: down, click, up.</summary>
    Private Shared Sub Press(s As Screen, i As Integer)
        Dim b As Control = s.Ui(Function() s.Form.CntFP.Controls(i))
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        ' OnMouseDown and OnMouseUp are protected, so they are called by reflection. The click
        ' sits between them so the screen sees the button held while the click is handled, which
        ' the date test relies on.
        s.Ui(Sub() b.GetType().GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {e}))
        Screen.Click(b)
        s.Ui(Sub() b.GetType().GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {e}))
    End Sub

    <Fact>
    Public Sub F3_ClearsBackToTheFreeHeader()
        Using s As Screen = Screen.Open()
            NewDiscount(s, "A-1001")
            Assert.Equal(2, s.Ui(Function() s.Form.mrsMEISAI.MaxMRows))
            '担当者 (Shift+F1) と終了 (F1) は入力中は使えない
            s.KeyDown(Keys.ShiftKey) : s.Key(Keys.F1) : s.KeyUp(Keys.ShiftKey)
            s.Key(Keys.F1)
            Assert.False(s.Form.IsDisposed)
            ' F3 drops the lines and the mode label, reopens the store and number fields and puts
            ' focus back on the number.
            s.Key(Keys.F3)
            s.Ui(Sub()
                     Assert.Equal(0, s.Form.mrsMEISAI.MaxMRows)
                     Assert.Equal("", s.Form.lbl処理区分.Text)
                     Assert.True(s.Form.txtTenpo.Enabled AndAlso s.Form.cboTenpo.Enabled)
                     Assert.True(s.Form.txtYOYAKU.Enabled AndAlso s.Form.cboYOYAKU.Enabled)
                     '初期値 0 の店舗は残り、1 の項目は定義の値に戻る
                     Assert.Equal("2", s.Form.txtTenpo.Text)
                     Assert.Equal("", s.Form.txtYOYAKU.Text)
                     Assert.Equal("", s.Form.txtYOYAKU_NM.Text)
                     Assert.Equal("0", s.Form.txt割引率.Text)
                     Assert.Equal(Format(Today, "yyyy/MM/dd"), s.Form.txtSDate_From.Text)
                     Assert.Same(s.Form.txtYOYAKU, s.Form.ActiveControl)
                     ' Buttons 5 and 12 are off after the clear; pressing F5 and F12 below must
                     ' show no message and write no header row.
                     Assert.False(s.Form.CntFP.Controls(5).Enabled)
                     Assert.False(s.Form.CntFP.Controls(12).Enabled)
                 End Sub)
            s.Key(Keys.F5)
            s.Key(Keys.F12)
            Assert.Empty(s.Messages)
            Assert.Equal(0, Screen.Query("select * from HINWANM").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Shift_ShowsTheSecondRowWhileHeld()
        Using s As Screen = Screen.Open()
            ' Holding Shift swaps the captions to the second key row, and releasing it restores
            ' the first.
            s.KeyDown(Keys.ShiftKey)
            Assert.Equal("F1  担当者", Caption(s, 1))
            Assert.Equal("F9 全削消", Caption(s, 9))
            Assert.Equal("F10 全削除", Caption(s, 10))
            s.KeyUp(Keys.ShiftKey)
            Assert.Equal("F1 終了", Caption(s, 1))
            Assert.Equal("F9 全対象", Caption(s, 9))
        End Using
    End Sub

    <Fact>
    Public Sub Date_IsFormattedOrKeptWithItsMessage_ButPassesWhileAKeyIsClicked()
        Using s As Screen = Screen.Open()
            Dim staff As New List(Of Integer)
            ' Answers the staff search: it records the dialog's mintInMaster and leaves with
            ' btnExit, so the staff stays as it was.
            Dim search As Action(Of Form) = Sub(f)
                                                staff.Add(DirectCast(f, frmMASTER_GET.mfrmMASTER_GET).mintInMaster)
                                                Screen.Click(f.Controls.Find("btnExit", True)(0))
                                            End Sub
            s.Ui(Sub() s.Form.txtSDate_From.Focus())
            s.Type("20261215")
            ' Typed digits stay raw until the field is left; leaving with Up formats them as
            ' yyyy/MM/dd.
            Assert.Equal("20261215", s.Ui(Function() s.Form.txtSDate_From.Text))
            s.Key(Keys.Up)
            Assert.Equal("2026/12/15", s.Ui(Function() s.Form.txtSDate_From.Text))
            '空欄はエラーにしない
            s.Ui(Sub()
                     s.Form.txtSDate_From.Focus()
                     s.Form.txtSDate_From.Text = ""
                 End Sub)
            s.Key(Keys.Up)
            ' Up from the start date moves to the rate field, and the empty date passes with no
            ' message.
            Assert.Same(s.Form.txt割引率, s.Ui(Function() s.Form.ActiveControl))
            Assert.Empty(s.Messages)
            '実在しない日付は離れられない
            s.Ui(Sub() s.Form.txtSDate_From.Focus())
            s.Type("20261340")
            s.Key(Keys.Up)
            ' Month 13 is not a real date, so the message appears and focus stays on the date.
            Assert.Equal({"入力の日付が正しくありません"}, s.Messages)
            Assert.Same(s.Form.txtSDate_From, s.Ui(Function() s.Form.ActiveControl))
            'Shift+F1 は担当者検索。戻ると割引番号へ移ろうとして、キー操作なら日付チェックが止める
            s.KeyDown(Keys.ShiftKey)
            s.Answer(search)
            s.Key(Keys.F1)
            s.KeyUp(Keys.ShiftKey)
            ' One search ran, and a second copy of the date message shows that the check stopped
            ' the move to the number field.
            Assert.Equal({14}, staff)
            Assert.Equal(2, s.Messages.Count)
            Assert.Same(s.Form.txtSDate_From, s.Ui(Function() s.Form.ActiveControl))
            'マウスで押している間はチェックしない
            s.KeyDown(Keys.ShiftKey)
            s.Answer(search)
            Press(s, 1)
            s.KeyUp(Keys.ShiftKey)
            ' With the mouse held, the search runs again but adds no message. Focus reaches the
            ' number field, the invalid text is left in place, and NnsExitCheckSh is expected to
            ' be True afterwards.
            Assert.Equal({14, 14}, staff)
            Assert.Equal(2, s.Messages.Count)
            Assert.Same(s.Form.txtYOYAKU, s.Ui(Function() s.Form.ActiveControl))
            Assert.Equal("20261340", s.Ui(Function() s.Form.txtSDate_From.Text))
            Assert.True(NnsTextBox.NnsTextBox.NnsExitCheckSh)
        End Using
    End Sub
End Class
