Imports System.Reflection

''' <summary>Line entry, F6 割引 and the check columns, and the sheet's line rules.</summary>
Public Class SheetTests

    ' Store 1 as set, discount 12, rate 10, dates as they are: a new discount with its * row.
    Private Shared Sub Header(s As Screen)
        ' Each Return moves the focus to the next header field, and each Type goes into whatever
        ' control has the focus. This sequence therefore relies on the screen's focus order, and a
        ' new or reordered header field shifts every step after it.
        s.Key(Keys.Return)
        s.Type("12") : s.Key(Keys.Return)
        s.Type("冬のセール") : s.Key(Keys.Return)
        s.Type("10") : s.Key(Keys.Return)
        s.Key(Keys.Return)
    End Sub

    ''' <summary>
    ''' An empty rate types nothing, so the Return keeps the rate filled in from the header, 10
    ''' after Header. The two closing Returns leave the cursor on the next row's maker.
    ''' </summary>
    Private Shared Sub Line(s As Screen, maker As String, part As String, rate As String)
        s.Type(maker) : s.Key(Keys.Return)
        s.Type(part) : s.Key(Keys.Return)
        s.Type(rate) : s.Key(Keys.Return)
        s.Key(Keys.Return) : s.Key(Keys.Return)             ' 対象外, 削除
    End Sub

    ''' <summary>
    ''' The sheet belongs to the program's UI thread, so it is read through Ui (Control.Invoke) and
    ''' not directly from the test thread.
    ''' </summary>
    Private Shared Function Cell(s As Screen, row As Integer, key As String) As String
        Return s.Ui(Function() s.Form.mrsMEISAI(row, key).Text)
    End Function

    ''' <summary>
    ''' Joins the active row index and the cell key. For example, "2MAKER" is the maker column of
    ''' the third row.
    ''' </summary>
    Private Shared Function Where(s As Screen) As String
        Return s.Ui(Function() s.Form.mrsMEISAI.ActiveMRowIndex & s.Form.mrsMEISAI.ActiveCellKey)
    End Function

    <Fact>
    Public Sub LineEntry_FillsNamesPricesAndNewRows()
        ' With no settings, Open empties HINWARI and HINWANM and sets rounding mode SNAME 999/65
        ' to 0 before the program starts.
        Using s As Screen = Screen.Open()
            Header(s)
            s.Type("1") : s.Key(Keys.Return)
            Assert.Equal("東京衣料", Cell(s, 0, "MAKER_NM"))
            s.Type("A-1003") : s.Key(Keys.Return)
            s.Ui(Sub()
                     Assert.Equal("Tシャツ", s.Form.mrsMEISAI(0, "HINBAN_NM").Text)
                     Assert.Equal("1", s.Form.mrsMEISAI(0, "BUMON").Text)
                     Assert.Equal("998", s.Form.mrsMEISAI(0, "UKINS").Text)
                     Assert.Equal("10", s.Form.mrsMEISAI(0, "WARIBIKI").Text)
                     Assert.Equal(2, s.Form.mrsMEISAI.MaxMRows)
                     Assert.Equal("1", s.Form.mrsMEISAI.RowHeaders(0, 0, 0).Caption)
                     Assert.Equal("*", s.Form.mrsMEISAI.RowHeaders(1, 0, 0).Caption)
                 End Sub)
            ' A rate of 15 on the line replaces the header's 10.
            s.Type("15") : s.Key(Keys.Return)
            Assert.Equal("848", Cell(s, 0, "NEW_UKINS"))       ' 149.7 四捨五入 150
            s.Key(Keys.Return) : s.Key(Keys.Return)
            ' The third argument here is 300, and the check below expects 3000 less 300.
            Line(s, "2", "B-2001", "300")
            Assert.Equal("2700", Cell(s, 1, "NEW_UKINS"))      ' 300 yen off 3000
            ' Two lines and the "*" row make three rows.
            Assert.Equal("3*", s.Ui(Function() s.Form.mrsMEISAI.MaxMRows & s.Form.mrsMEISAI.RowHeaders(2, 0, 0).Caption))
            Assert.Equal("2MAKER", Where(s))
            ' An empty list means no message box or dialog opened at any point.
            Assert.Empty(s.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Maker_UnknownKeepsTheCursorButTheEmptyStarRowCanBeLeft()
        Using s As Screen = Screen.Open()
            Header(s)
            ' Each refusal opens a message box. Screen answers it Yes and records its text, so the
            ' two Returns give two identical entries.
            s.Key(Keys.Return)                                  ' 0 on the first row is no maker
            s.Type("9") : s.Key(Keys.Return)
            Assert.Equal({"メーカー未登録です", "メーカー未登録です"}, s.Messages)
            Assert.Equal("未登録", Cell(s, 0, "MAKER_NM"))
            Assert.Equal("0MAKER", Where(s))
            s.Type("1") : s.Key(Keys.Return)
            s.Type("A-1001") : s.Key(Keys.Return)
            ' These Returns pass the rate, 対象外 and 削除, which leaves the cursor on the maker of the
            ' "*" row.
            s.Key(Keys.Return) : s.Key(Keys.Return) : s.Key(Keys.Return)
            s.Key(Keys.Return)                                  ' 0 on the * row below a line
            Assert.Equal("1HINBAN", Where(s))
            ' Leaving the empty "*" row adds no third message.
            Assert.Equal(2, s.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Part_SameTwiceOrUnknownIsRefused()
        Using s As Screen = Screen.Open()
            Header(s)
            Line(s, "1", "A-1001", "")
            s.Type("1") : s.Key(Keys.Return)
            s.Type("A-1001") : s.Key(Keys.Return)
            Assert.Equal({"1行目に 同じメーカー，品番が在ります"}, s.Messages)
            Assert.Equal("1HINBAN", Where(s))
            ' The '-' is not an ASCII letter or digit, so Type sends it as Keys.ProcessKey
            ' followed by its character.
            s.Type("Z-9") : s.Key(Keys.Return)
            Assert.Equal("商品未登録です", s.Messages(1))
            Assert.Equal("1HINBAN", Where(s))
            Assert.Equal("", Cell(s, 1, "HINBAN_NM"))
            ' A refused part adds no row: the one line and the "*" row remain.
            Assert.Equal(2, s.Ui(Function() s.Form.mrsMEISAI.MaxMRows))
        End Using
    End Sub

    <Fact>
    Public Sub Rate_RoundsAsSNAME999_65Says()
        ' The constructor resets SNAME 999/65 to 0. Setting it to 2 after that and before Start
        ' means the program starts with mode 2.
        Dim s As New Screen()
        Screen.Exec("update SNAME set VALUE1 = 2 where MAIN = 999 and SUB = 65")
        s.Start()
        Using s
            Header(s)
            Line(s, "1", "A-1003", "26")
            ' 998 less the 260 discount gives 738.
            Assert.Equal("738", Cell(s, 0, "NEW_UKINS"))      ' 259.48 切り上げ 260
        End Using
    End Sub

    <Fact>
    Public Sub F6_GivesEveryLineTheHeaderRateAfterConfirming()
        Using s As Screen = Screen.Open()
            Header(s)
            Line(s, "1", "A-1003", "15")
            Line(s, "2", "B-2001", "500")
            ' The queued No answers only the first F6 confirmation, so the rates stay as entered,
            ' and row 1 keeps 3000 - 500 = 2500.
            s.Answer(Sub(f) f.DialogResult = DialogResult.No)
            s.Key(Keys.F6)
            Assert.Equal("2500", Cell(s, 1, "NEW_UKINS"))
            ' No answer is queued now, so Screen answers this message box Yes.
            s.Key(Keys.F6)
            Assert.Equal(2, s.Messages.Count)
            Assert.StartsWith("全ての割引率を １０% に設定します。", s.Messages(1))
            ' At 10%, 998 gives 99.8, which rounds to 100 under mode 0, so 898; 3000 gives 300, so
            ' 2700.
            Assert.Equal({"10", "898", "10", "2700"},
                         {Cell(s, 0, "WARIBIKI"), Cell(s, 0, "NEW_UKINS"), Cell(s, 1, "WARIBIKI"), Cell(s, 1, "NEW_UKINS")})
        End Using
    End Sub

    <Fact>
    Public Sub CheckColumns_FunctionKeysSetEveryLineAndDoubleClickFlipsOne()
        Using s As Screen = Screen.Open()
            Header(s)
            Line(s, "1", "A-1001", "")
            Line(s, "2", "B-2001", "")
            ' Reads three rows, the two lines and the "*" row, with 対象外 then 削除 for each, as 0/1
            ' text.
            Dim marks As Func(Of String) = Function() s.Ui(Function() String.Join("", Enumerable.Range(0, 3).Select(
                Function(r) s.Form.mrsMEISAI(r, "ChkTaisyo").Text & s.Form.mrsMEISAI(r, "chkDelete").Text)))
            s.Key(Keys.F10)
            Assert.Equal("101010", marks())
            ' Shift is held down across the F10 press, so the program sees Shift+F10.
            s.KeyDown(Keys.ShiftKey) : s.Key(Keys.F10) : s.KeyUp(Keys.ShiftKey)
            Assert.Equal("111111", marks())
            s.Key(Keys.F9)
            Assert.Equal("010101", marks())
            s.KeyDown(Keys.ShiftKey) : s.Key(Keys.F9) : s.KeyUp(Keys.ShiftKey)
            Assert.Equal("000000", marks())
            ' Column 8 is the 対象外 box, seen in row 1, and column 9 is the 削除 box, seen in row 0. A
            ' second double-click on the same cell turns it back.
            DoubleClick(s, 8, 1)
            DoubleClick(s, 9, 0)
            Assert.Equal("011000", marks())
            DoubleClick(s, 9, 0)
            Assert.Equal("001000", marks())
            Assert.Empty(s.Messages)
        End Using
    End Sub

    ' A left double-click on a cell of the sheet's inner grid, as the mouse gives it.
    Private Shared Sub DoubleClick(s As Screen, col As Integer, row As Integer)
        s.Ui(Sub()
                 ' The sheet's first child control is taken to be the grid that handles the mouse.
                 Dim grid As DataGridView = DirectCast(s.Form.mrsMEISAI.Controls(0), DataGridView)
                 Dim r As Rectangle = grid.GetCellDisplayRectangle(col, row, False)
                 Dim t As Type = GetType(DataGridView)
                 Dim f As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                 ' The press comes before the double-click, as a real mouse gives it, at a point 5
                 ' pixels inside the cell's top-left corner.
                 t.GetMethod("OnMouseDown", f).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0)})
                 t.GetMethod("OnMouseDoubleClick", f).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 2, r.X + 5, r.Y + 5, 0)})
             End Sub)
    End Sub
End Class
