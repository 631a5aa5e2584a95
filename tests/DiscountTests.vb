Imports System.Reflection

''' <summary>割引番号, 見出しチェック, F12 実行, and the rules of Execute.</summary>
Public Class DiscountTests

    ''' <summary>Discount 5 of a store: header and lines (maker 1, 10%).</summary>
    Private Shared Sub Arrange(tenpo As Integer, nm As String, ParamArray hinban() As String)
        ' Number 5 starts 20260110, which is shown as 2026/01/10, and each line gets rate 10. So
        ' Arrange(1, "春のセール", "A-1001", "A-1003") reads back through Saved as "A-1001 10,A-1003
        ' 10,|春のセール".
        Screen.Exec($"insert into HINWANM values (1, {tenpo}, 5, '{nm}', 20260110, 99999999, 1, 'SK0550')")
        For Each h As String In hinban
            Screen.Exec($"insert into HINWARI values (1, {tenpo}, 5, 1, '{h}', 20260110, 99999999, 10, 0, 1, 'SK0550')")
        Next
    End Sub

    ''' <summary>A store's lines "HINBAN WARITU", then "|NM" of the header.</summary>
    Private Shared Function Saved(tenpo As Integer, cd As Integer) As String
        Dim w As String = $" where TENPO = {tenpo} and CD = {cd}"
        Dim r As New List(Of String)
        ' Here || is string concatenation under the session's Oracle mode. Ordering by the one
        ' column sorts the lines by part number, and the expected strings place the '|' header
        ' entry after them; with no rows the result is "".
        For Each row As DataRow In Screen.Query($"select HINBAN || ' ' || WARITU from HINWARI{w} union all select '|' || NM from HINWANM{w} order by 1").Rows
            r.Add(row(0).ToString)
        Next
        Return String.Join(",", r)
    End Function

    ''' <summary>Answers the store dialog: ticks these stores, OK (none: 戻る).</summary>
    Private Shared Function Tick(ParamArray tenpo() As Integer) As Action(Of Form)
        Return Sub(f)
                   Dim d As frmSK0550_配信 = DirectCast(f, frmSK0550_配信)
                   For Each row As DataGridViewRow In d.dgvTenpo.Rows
                       ' Every row is set, so any store not listed is explicitly unticked.
                       row.Cells("chkSelect").Value = tenpo.Contains(CInt(row.Cells("CD").Value))
                   Next
                   ' With no stores the dialog is left with btnExit, which the F12 test uses as a
                   ' cancel that saves nothing.
                   Screen.Click(If(tenpo.Length = 0, d.btnExit, d.btnOK))
               End Sub
    End Function

    ''' <summary>Types the new discount 12 冬のセール with the line 1 A-1001 for the store.</summary>
    Private Shared Sub EnterNew(s As Screen, tenpo As String)
        ' The entries are the store, number 12, the name, rate 10, an empty start date, maker 1,
        ' part A-1001 and a last Enter. The line's rate is never typed, yet Saved later shows 10,
        ' the header rate.
        For Each t As String In {tenpo, "12", "冬のセール", "10", "", "1", "A-1001", ""}
            s.Type(t) : s.Key(Keys.Return)
        Next
    End Sub

    ''' <summary>Types the number 5 and Enter: its lines load in 訂正 mode.</summary>
    Private Shared Sub Load(s As Screen)
        ' The first Enter leaves the store field as it is; Enter on number 5 then finds Arrange's
        ' header and loads it.
        s.Key(Keys.Return)
        s.Type("5") : s.Key(Keys.Return)
        Assert.Equal("[ 訂正処理 ]", s.Ui(Function() s.Form.lbl処理区分.Text))
    End Sub

    <Fact>
    Public Sub DiscountNumber_PickedOrTyped_ShowsItAndLoadsItsLines()
        ' The screen is created and started separately so Arrange's rows exist before the form
        ' fills its number list.
        Dim s As New Screen()
        Using s
            Arrange(1, "春のセール", "A-1001", "A-1003")
            s.Start()
            s.Ui(Sub()
                     s.Form.cboYOYAKU.SelectedIndex = 0
                     ' OnSelectionChangeCommitted is protected; invoking it is what makes a pick
                     ' from the list fill the number, name and start date.
                     GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(s.Form.cboYOYAKU, {EventArgs.Empty})
                     Assert.Equal("5", s.Form.txtYOYAKU.Text)
                     Assert.Equal("春のセール", s.Form.txtYOYAKU_NM.Text)
                     Assert.Equal("2026/01/10", s.Form.txtSDate_From.Text)
                     s.Form.txtYOYAKU.Focus()
                 End Sub)
            ' Tab off the number loads the two saved lines plus a blank row, hence 3 rows, and row
            ' 1 (A-1003) shows its product name.
            s.Key(Keys.Tab)
            s.Ui(Sub()
                     Assert.Equal("[ 訂正処理 ]", s.Form.lbl処理区分.Text)
                     Assert.Equal(3, s.Form.mrsMEISAI.MaxMRows)
                     Assert.Equal("Tシャツ", s.Form.mrsMEISAI(1, "HINBAN_NM").Text)
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderCheck_EnterOnStartDate_MessagesOrNewOrExisting()
        Using s As Screen = Screen.Open()
            Dim f As frmSK0550 = s.Form
            ' Each case first fills a valid header, then blanks one field or sets the store. Each
            ' of the first seven cases must add its message, and the last case, store 1, passes.
            For Each c In {(f.txtTenpo, "", "店舗番号の入力がありません"), (f.txtYOYAKU, "", "割引番号の入力がありません"),
                           (f.txtYOYAKU_NM, "", "割引名称の入力がありません"), (f.txt割引率, "", "割引率の入力がありません"), (f.txtSDate_From, "", "適用日付 開始の入力がありません"),
                           (f.txtSDate_To, "", "適用日付 終了の入力がありません"), (f.txtTenpo, "7", "店舗番号の登録がありません"), (f.txtTenpo, "1", "")}
                s.Ui(Sub()
                         f.txtSDate_From.Focus()
                         f.txtTenpo.Text = "1" : f.txtYOYAKU.Text = "12" : f.txtYOYAKU_NM.Text = "冬" : f.txt割引率.Text = "10"
                         f.txtSDate_From.Text = "2026/01/10" : f.txtSDate_To.Text = "9999/99/99"
                         c.Item1.Text = c.Item2
                     End Sub)
                s.Key(Keys.Return)
                If c.Item3 <> "" Then Assert.Equal(c.Item3, s.Messages.Last)
            Next
            ' Seven messages means the valid last case added none; it opened a new discount with
            ' one '*' row and focus on the sheet.
            Assert.Equal(7, s.Messages.Count)
            s.Ui(Sub()
                     Assert.Equal("[ 新規処理 ]", f.lbl処理区分.Text)
                     Assert.Equal("*", f.mrsMEISAI.RowHeaders(0, 0, 0).Caption)
                     Assert.Equal(1, f.mrsMEISAI.MaxMRows)
                     Assert.Same(f.mrsMEISAI, f.ActiveControl)
                 End Sub)
        End Using
        Using s As Screen = Screen.Open()
            Arrange(1, "春のセール", "A-1001", "A-1003")
            s.Key(Keys.Return)
            s.Type("5")
            ' Focus jumps straight to the start date, so the number field is never left. Enter
            ' there still finds the existing number 5 and loads it in 訂正 mode.
            s.Ui(Sub() s.Form.txtSDate_From.Focus())
            s.Key(Keys.Return)
            s.Ui(Sub()
                     Assert.Equal("[ 訂正処理 ]", s.Form.lbl処理区分.Text)
                     Assert.Equal(3, s.Form.mrsMEISAI.MaxMRows)
                 End Sub)
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub F12_StopsOnAnEmptyHeaderOrCancel_ElseSavesForEachTickedStore()
        Using s As Screen = Screen.Open()
            EnterNew(s, "1")
            s.Ui(Sub() s.Form.txtYOYAKU_NM.Text = "")
            ' The empty name stops F12 before the store dialog; no answer is queued for that
            ' dialog.
            s.Key(Keys.F12)
            Assert.Equal({"割引名称の入力がありません"}, s.Messages)
            s.Ui(Sub() s.Form.txtYOYAKU_NM.Text = "冬のセール")
            s.Answer(Tick())
            s.Key(Keys.F12)
            ' Cancelling the store dialog writes nothing for either store.
            Assert.Equal("", Saved(1, 12) & Saved(2, 12))
            s.Answer(Tick(1, 2))
            s.Key(Keys.F12)
            ' Both ticked stores get the same header and line, and store 3, not ticked, gets
            ' nothing.
            Assert.Equal("A-1001 10,|冬のセール", Saved(1, 12))
            Assert.Equal("A-1001 10,|冬のセール", Saved(2, 12))
            Assert.Equal("", Saved(3, 12))
            s.Ui(Sub()
                     ' Success goes to the key panel's message, not to a message box, so Messages
                     ' still holds only the first error, and the number list now has 12.
                     Assert.Equal("割引番号 : 12 を  配信店舗数 : 2件に登録しました。", s.Form.CntFP.mcntFPstrMsg)
                     Assert.Equal("", s.Form.lbl処理区分.Text)
                     Assert.Equal(1, s.Form.cboYOYAKU.Items.Count)
                 End Sub)
            Assert.Equal(1, s.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub F12_Store99999_SavesOnceWithoutDialog_WithTheRateBeingTyped()
        Using s As Screen = Screen.Open()
            EnterNew(s, "99999")
            ' Position (0, 6, 0) is row 0's rate cell. The 25 is typed but not committed before
            ' F12, and the saved 25 shows Execute takes the value being edited.
            s.Ui(Sub() s.Form.mrsMEISAI.ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(0, 6, 0))
            s.Type("25")
            s.Key(Keys.F12)
            Assert.Equal("A-1001 25,|冬のセール", Saved(99999, 12))
            ' Store 99999 saves a single header under its own number without the store dialog, and
            ' count(*) comes back as a Long.
            Assert.Equal(1L, Screen.Query("select count(*) from HINWANM").Rows(0)(0))
            Assert.Equal("割引番号 : 12 を全店に登録しました。  ", s.Ui(Function() s.Form.CntFP.mcntFPstrMsg))
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub F12_AgainReplacesTheLines_LeavingOutThoseMarkedDeleted()
        Using s As Screen = Screen.Open()
            ' Store 2 starts with another name and another line, which saving store 1's screen
            ' must replace.
            Arrange(1, "春のセール", "A-1001", "A-1002", "A-1003")
            Arrange(2, "古い名前", "B-2001")
            Load(s)
            s.Ui(Sub()
                     ' Row 1 (A-1002) is marked deleted, and row 2 (A-1003) gets rate 20.
                     s.Form.mrsMEISAI(1, "chkDelete").Value = True
                     s.Form.mrsMEISAI(2, "WARIBIKI").Value = 20
                 End Sub)
            s.Answer(Tick(1, 2))
            s.Key(Keys.F12)
            ' Both stores end with the screen's lines minus the deleted one, and store 2's B-2001
            ' and its old name are gone.
            Assert.Equal("A-1001 10,A-1003 20,|春のセール", Saved(1, 5))
            Assert.Equal("A-1001 10,A-1003 20,|春のセール", Saved(2, 5))
        End Using
    End Sub

    <Fact>
    Public Sub F12_AllLinesMarkedDeleted_RemovesTheNumber()
        Using s As Screen = Screen.Open()
            For Each t As Integer In {1, 2, 3}
                Arrange(t, "春のセール", "A-1001")
            Next
            Load(s)
            ' Shift+F10 is 全削除, which marks every line deleted.
            s.KeyDown(Keys.ShiftKey) : s.Key(Keys.F10) : s.KeyUp(Keys.ShiftKey)
            s.Answer(Tick(1, 2))
            s.Key(Keys.F12)
            ' With no line left, number 5 is removed from the ticked stores only. Store 3 keeps
            ' its rows, and the panel still reports 2 stores.
            Assert.Equal("", Saved(1, 5) & Saved(2, 5))
            Assert.Equal("A-1001 10,|春のセール", Saved(3, 5))
            s.Ui(Sub()
                     Assert.Equal("割引番号 : 5 を  配信店舗数 : 2件に登録しました。", s.Form.CntFP.mcntFPstrMsg)
                     Assert.Equal(0, s.Form.cboYOYAKU.Items.Count)
                 End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub F12_FailingInsert_RollsBackEveryStore()
        Using s As Screen = Screen.Open()
            Arrange(1, "春のセール", "A-1001", "A-1003")
            Arrange(2, "春のセール", "A-1001", "A-1003")
            Load(s)
            ' A rate this large cannot be stored under the session's strict mode, so an insert
            ' fails partway through the stores.
            s.Ui(Sub() s.Form.mrsMEISAI(1, "WARIBIKI").Value = 10000000000D)
            s.Answer(Tick(1, 2))
            s.Key(Keys.F12)
            Assert.Equal({"割引番号 : 5 の登録(削除)に失敗しました。"}, s.Messages)
            ' Both stores are back as Arranged, so the deletes already run for them were rolled
            ' back together.
            Assert.Equal("A-1001 10,A-1003 10,|春のセール", Saved(1, 5))
            Assert.Equal("A-1001 10,A-1003 10,|春のセール", Saved(2, 5))
            ' the transaction ended: saving again works
            s.Ui(Sub() s.Form.mrsMEISAI(1, "WARIBIKI").Value = 20)
            s.Answer(Tick(1, 2))
            s.Key(Keys.F12)
            Assert.Equal("A-1001 10,A-1003 20,|春のセール", Saved(2, 5))
        End Using
    End Sub
End Class
