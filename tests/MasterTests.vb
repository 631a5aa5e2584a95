Imports System.Reflection
Imports frmMASTER_GET

''' <summary>担当者, 店舗, 日付, F5 品番検索, and the rules of their searches.</summary>
Public Class MasterTests

    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        ' Find also searches nested controls and the first hit is taken, so a name that is not
        ' there throws.
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    '照会で code の行を選んで決定する (照会とパスワードの部品は Friend なので名前で取る)
    Private Shared Function Pick(code As Long) As Action(Of Form)
        Return Sub(f)
                   Dim g As DataGridView = Ctl(Of DataGridView)(DirectCast(f, mfrmMASTER_GET), "dgvList")
                   For Each r As DataGridViewRow In g.Rows
                       ' Rows whose first cell differs are skipped; if none match, btnOK confirms
                       ' whichever row is already current.
                       If CLng(r.Cells(0).Value) = code Then g.CurrentCell = r.Cells(0)
                   Next
                   Screen.Click(Ctl(Of Button)(f, "btnOK"))
               End Sub
    End Function

    Private Shared Function Pass(text As String) As Action(Of Form)
        Return Sub(f)
                   ' Fills the password box of the dialog that follows a staff pick, then
                   ' confirms.
                   Ctl(Of TextBox)(DirectCast(f, cls共通.mFrmPassWord), "txtPassWord").Text = text
                   Screen.Click(Ctl(Of Button)(f, "btnOK"))
               End Sub
    End Function

    Private Shared Function Day(d As Date) As Action(Of Form)
        Return Sub(f)
                   Dim c As mFrmMCalender = DirectCast(f, mFrmMCalender)
                   ' Sets the month calendar's date and confirms, as if that day had been clicked.
                   c.calMonth.SetDate(d)
                   Screen.Click(c.btnOK)
               End Sub
    End Function

    'ダブルクリック、ドロップダウンの確定、マウスの押し離し
    Private Shared Sub Raise(c As Control, name As String, Optional e As EventArgs = Nothing)
        ' The On* event methods are protected, so reflection raises them, and e defaults to
        ' EventArgs.Empty for handlers that need no data.
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {If(e, EventArgs.Empty)})
    End Sub

    Private Shared Function Staff(s As Screen) As String
        ' Entry 8 holds the staff code and entry 9 the name. The code reads "1" after the start-up
        ' search but "00002" after a Shift+F1 change.
        Return s.Ui(Function() s.Form.CntHP.mcntHP_NAME(8) & " " & s.Form.CntHP.mcntHP_NAME(9))
    End Function

    Private Shared Function Tenpo(s As Screen) As String
        Return s.Ui(Function() s.Form.txtTenpo.Text & " " & s.Form.lblTenpoNM.Text)
    End Function

    <Fact>
    Public Sub Staff_UnknownAtStartSearches_ShiftF1Changes()
        ' The Xml担当者=99 setting names an unknown staff member, so the search opens at start-up,
        ' and its answer is queued before Start.
        Dim s As New Screen("Xml担当者=99")
        s.Answer(Pick(1))
        s.Start()
        Using s
            Assert.Equal("1 山田 太郎", Staff(s))
            ' Answers are used in the order the dialogs open: first the search, then the password
            ' for staff 2.
            s.Answer(Pick(2))
            s.Answer(Pass("1234"))
            s.KeyDown(Keys.ShiftKey) : s.Key(Keys.F1) : s.KeyUp(Keys.ShiftKey)
            Assert.Equal("00002 佐藤 花子", Staff(s))
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Staff_WrongPasswordRefusesAndSearchesAgain_NoPasswordTakenAtOnce()
        Using s As Screen = Screen.Open()
            Dim shown As String = ""
            s.Answer(Pick(2))
            ' The wrong password gives the refusal message. The next dialog is closed with OK
            ' after noting that the header still shows the first staff name.
            s.Answer(Pass("9999"))
            s.Answer(Sub(f)
                         shown = s.Form.CntHP.mcntHP_NAME(9)
                         f.DialogResult = DialogResult.OK
                     End Sub)
            ' Picking staff 1 asks for no password, since no Pass answer is queued, and the staff
            ' ends as 00001.
            s.Answer(Pick(1))
            s.KeyDown(Keys.ShiftKey) : s.Key(Keys.F1) : s.KeyUp(Keys.ShiftKey)
            Assert.Equal({"パスワードが違います。担当者入力できません"}, s.Messages)
            Assert.Equal("山田 太郎", shown)
            Assert.Equal("00001 山田 太郎", Staff(s))
        End Using
    End Sub

    <Fact>
    Public Sub Store_TypedSearchedOrPicked_NameAndNumbersFollow()
        Using s As Screen = Screen.Open()
            Screen.Exec("insert into HINWANM values (1, 2, 5, '春のセール', 20260301, 99999999, 1, 'SK0550')")
            Screen.Exec("insert into HINWANM values (1, 2, 7, '夏のセール', 20260701, 99999999, 1, 'SK0550')")
            ' Lists the texts of the number combo's items, which are the discount names.
            Dim numbers = Function() s.Ui(Function() String.Join(",", s.Form.cboYOYAKU.Items.Cast(Of Object).Select(Function(i) s.Form.cboYOYAKU.GetItemText(i))))
            s.Ui(Sub() s.Form.txtTenpo.Text = "")
            ' A typed store shows its name and fills the combo with that store's numbers 5 and 7,
            ' listed by name.
            s.Type("2") : s.Key(Keys.Return)
            Assert.Equal("2 駅前店", Tenpo(s))
            Assert.Equal("春のセール,夏のセール", numbers())

            s.Ui(Sub() s.Form.txtTenpo.Focus())
            s.Answer(Pick(3))
            ' Home on the store opens the search; store 3 has no discounts, so the list empties.
            s.Key(Keys.Home)
            Assert.Equal("3 郊外店", Tenpo(s))
            Assert.Equal("", numbers())

            s.Answer(Pick(2))
            ' Double-click opens the same search and restores store 2's names.
            s.Ui(Sub() Raise(s.Form.txtTenpo, "OnDoubleClick"))
            Assert.Equal("2 駅前店", Tenpo(s))
            Assert.Equal("春のセール,夏のセール", numbers())

            s.Ui(Sub()
                     Dim w As Integer = s.Form.cboTenpo.Width
                     ' The drop-down sequence is raised by hand. The width taken before must match
                     ' after it closes, and index 0 is store 1.
                     Raise(s.Form.cboTenpo, "OnDropDown")
                     s.Form.cboTenpo.SelectedIndex = 0
                     Raise(s.Form.cboTenpo, "OnSelectionChangeCommitted")
                     Raise(s.Form.cboTenpo, "OnDropDownClosed")
                     Assert.Equal(w, s.Form.cboTenpo.Width)
                 End Sub)
            Assert.Equal("1 本店", Tenpo(s))
            Assert.Equal("", numbers())
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Store_SearchRangeNarrows_UnknownAndAllNames()
        Using s As Screen = Screen.Open()
            Dim codes As String = ""
            s.Answer(Sub(f)
                         ' The range 2 to 3 narrows the list to those codes, and btnExit then
                         ' leaves store 1 in place.
                         Ctl(Of TextBox)(f, "txtCond1From").Text = "2"
                         Ctl(Of TextBox)(f, "txtCond1To").Text = "3"
                         Screen.Click(Ctl(Of Button)(f, "btnSearch"))
                         codes = String.Join(",", Ctl(Of DataGridView)(f, "dgvList").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
                         Screen.Click(Ctl(Of Button)(f, "btnExit"))
                     End Sub)
            s.Key(Keys.Home)
            Assert.Equal("2,3", codes)
            Assert.Equal("1 本店", Tenpo(s))

            s.Ui(Sub()
                     s.Form.txtTenpo.Focus()
                     s.Form.txtTenpo.Text = "55"
                 End Sub)
            s.Key(Keys.Return)
            ' An unknown code shows 未登録 rather than a message, and 99999 below shows the
            ' all-stores name.
            Assert.Equal("55 未登録", Tenpo(s))
            s.Ui(Sub()
                     s.Form.txtTenpo.Focus()
                     s.Form.txtTenpo.Text = "99999"
                 End Sub)
            s.Key(Keys.Return)
            Assert.Equal("99999 全 店舗", Tenpo(s))
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Dates_HomeOrDoubleClickFillTheChosenDay()
        Using s As Screen = Screen.Open()
            s.Ui(Sub() s.Form.txtSDate_From.Focus())
            s.Answer(Day(Today.AddDays(3)))
            ' Home and double-click both open the calendar, and the chosen day is written as
            ' yyyy/MM/dd; #1/31/2027# is 31 January 2027.
            s.Key(Keys.Home)
            Assert.Equal(Format(Today.AddDays(3), "yyyy/MM/dd"), s.Ui(Function() s.Form.txtSDate_From.Text))
            s.Answer(Day(#1/31/2027#))
            s.Ui(Sub() Raise(s.Form.txtSDate_From, "OnDoubleClick"))
            Assert.Equal("2027/01/31", s.Ui(Function() s.Form.txtSDate_From.Text))
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub F5_SearchesStockedProducts_TicksAndAddsNewOnes()
        Using s As Screen = Screen.Open()
            s.Key(Keys.Return) : s.Type("12") : s.Key(Keys.Return) : s.Type("冬のセール") : s.Key(Keys.Return)
            s.Type("10") : s.Key(Keys.Return) : s.Key(Keys.Return)
            s.Type("1") : s.Key(Keys.Return) : s.Type("A-1001") : s.Key(Keys.Return) : s.Key(Keys.Return)

            Dim hb As frmHinban = Nothing, listed As String = "", ticks As New List(Of String)
            ' Records the tick column as one digit per row, e.g. "110" when rows 0 and 1 are
            ' ticked.
            Dim tick As Action = Sub() ticks.Add(String.Join("", hb.dgvJanList.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(CBool(r.Cells("chkSelect").Value), 1, 0))))
            Dim drive As Action = Sub()
                                      s.Answer(Pick(1)) : s.Key(Keys.Home, hb.txtMaker)
                                      s.Answer(Pick(1)) : s.Key(Keys.Home, hb.txtBumon)
                                      ' F10 searches with the maker and Bumon picked above, and
                                      ' every listed row starts ticked, as the first record "111"
                                      ' shows.
                                      s.Key(Keys.F10, hb.dgvJanList)
                                      '品名の文字を押しても選択は変わらない
                                      Dim cell As Rectangle = hb.dgvJanList.GetCellDisplayRectangle(1, 2, False)
                                      Dim m As New MouseEventArgs(MouseButtons.Left, 1, cell.X + 8, cell.Y + cell.Height \ 2, 0)
                                      Raise(hb.dgvJanList, "OnMouseDown", m) : Raise(hb.dgvJanList, "OnMouseUp", m) : Raise(hb.dgvJanList, "OnMouseClick", m) : tick()
                                      listed = String.Join(",", hb.dgvJanList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("HINBAN").Value))
                                      ' F6 clears every tick (000), F5 ticks all again (111), and
                                      ' F7 ticks just the selected rows 0 and 1 (110).
                                      s.Key(Keys.F6, hb.dgvJanList) : tick()
                                      s.Key(Keys.F5, hb.dgvJanList) : tick()
                                      hb.dgvJanList.ClearSelection()
                                      hb.dgvJanList.Rows(0).Selected = True
                                      hb.dgvJanList.Rows(1).Selected = True
                                      s.Key(Keys.F7, hb.dgvJanList) : tick()
                                      s.Key(Keys.F12, hb.dgvJanList)
                                  End Sub
            '照会を入れ子で開くので、応答のタイマーの外で操作する
            s.Answer(Sub(f)
                         hb = DirectCast(f, frmHinban)
                         f.BeginInvoke(drive)
                     End Sub)
            s.Key(Keys.F5)
            Assert.Equal("A-1001,A-1002,A-1003", listed)
            Assert.Equal({"111", "000", "111", "110"}, ticks)
            Assert.Equal({"  1行目　ブランド：1  品番：A-1001" & vbCrLf & vbCrLf & "　上記は既に登録がありましたので登録しませんでした"}, s.Messages)
            Dim sheet = Function() s.Ui(Function() String.Join(",", Enumerable.Range(0, s.Form.mrsMEISAI.MaxMRows).Select(Function(i) s.Form.mrsMEISAI(i, "HINBAN").Text)))
            Assert.Equal("A-1001,A-1002,", sheet())

            '該当なしの検索は前の一覧を残さない
            Dim left As Integer = -1
            s.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                         hb = DirectCast(f, frmHinban)
                                                         hb.txtMaker.Text = "1" : hb.txtBumon.Text = "1"
                                                         ' Maker 1 lists rows, but maker 3 must leave zero
                                                         ' rows rather than the old list; F1 then closes the
                                                         ' search without adding anything.
                                                         s.Key(Keys.F10, hb.dgvJanList)
                                                         hb.txtMaker.Text = "3"
                                                         s.Key(Keys.F10, hb.dgvJanList)
                                                         left = hb.dgvJanList.RowCount
                                                         s.Key(Keys.F1, hb.txtMaker)
                                                     End Sub)))
            s.Key(Keys.F5)
            Assert.Equal(0, left)
            Assert.Equal("A-1001,A-1002,", sheet())
        End Using
    End Sub

    <Fact>
    Public Sub Rounding_Types0To2()
        Dim r As New cls共通.mcls4Out5in
        Dim got As New List(Of Decimal)
        For t As Integer = 0 To 2
            For Each v As Decimal In {148.5D, 148.1D}
                ' The same object is reused; each pass sets the type and the input before
                ' sub4Out5In, then reads mdecOutData.
                r.mintInType = t : r.mdecInData = v : r.sub4Out5In()
                got.Add(r.mdecOutData)
            Next
        Next
        ' Type 0 rounds half up (148.5→149, 148.1→148), type 1 drops the fraction (148, 148), and
        ' type 2 rounds any fraction up (149, 149).
        Assert.Equal({149D, 148D, 148D, 148D, 149D, 149D}, got)
    End Sub

    <Fact>
    Public Sub CheckCInt_DateNumberWord()
        ' Separators are dropped before converting: "2026/12/15" gives 20261215 and "1,234" gives
        ' 1234, while text that is not a number gives 0.
        Assert.Equal(20261215, modMyTool.fncCheck_CInt("2026/12/15"))
        Assert.Equal(1234, modMyTool.fncCheck_CInt("1,234"))
        Assert.Equal(0, modMyTool.fncCheck_CInt("abc"))
    End Sub
End Class
