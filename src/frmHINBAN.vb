''' <summary>
''' A modal picker for product numbers (HINBAN). The user enters a maker code and an item code,
''' either typed or chosen through the shared gFrmMs_Get lookup dialog, and then searches.
''' Search_View gets its query from MakeSQL_HinbanList, runs it through gobjTenpo, binds the result
''' to dgvJanList and checks every row. The chkSelect column can then be changed by buttons,
''' function keys or cell clicks. Closing sets DialogResult to Yes (F12 or the confirm button) or
''' Cancel (F1 or exit), and the grid's check column holds the selection.
''' </summary>
Public Class frmHinban

    Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加できます。
        With Me           ' フォームパラメータ設定
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent
            ' KeyPreview lets frmHinban_KeyDown see the function keys even while a text box or the
            ' grid has focus; without it F5 to F12 would work only when the form itself had focus.
            .KeyPreview = True
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow

        End With
        'dgvJanList
        With dgvJanList
            .AllowUserToAddRows = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .MultiSelect = True
            ' With the grid read-only, clicking a check box cannot change its value, so
            ' dgvJanList_CellContentClick flips the value in code.
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' With column generation off, the HINBAN, NM and UKINS query columns appear only
            ' through columns already defined on the grid.
            .AutoGenerateColumns = False
        End With
    End Sub

    ''' <summary>
    ''' Chains to New() so the form and grid settings apply first. The store code given here is what
    ''' MakeSQL_HinbanList later reads from txtTenpo.
    ''' </summary>
    Sub New(ByVal strTenpo As String)
        Me.New()

        txtTenpo.Text = strTenpo

    End Sub

    ''' <summary>
    ''' Clears the maker and item fields but not txtTenpo, which keeps the value the constructor
    ''' set.
    ''' </summary>
    Private Sub frmHinban_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMaker.Text = ""
        txtBumon.Text = ""
        lblMakerNM.Text = ""
        lblBumonNM.Text = ""
        lblMessage.Text = ""

        Me.ActiveControl = txtMaker

    End Sub

    Private Sub frmHinban_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
    End Sub

    Private Sub frmHinban_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Private Sub frmHinban_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' F5, F6 and F7 reuse the button handlers, passing the KeyEventArgs on as plain EventArgs.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F1
                DialogResult = Windows.Forms.DialogResult.Cancel      ' 戻り値(処理結果)

                ' 画面(FORM)を閉じる
                Me.Close()
            Case Windows.Forms.Keys.F5
                Call btnSelectAll_Click(sender, e)
            Case Windows.Forms.Keys.F6
                Call btnCancelAll_Click(sender, e)
            Case Windows.Forms.Keys.F7
                Call btnSelectRange_Click(sender, e)
            Case Windows.Forms.Keys.F10
                Call Search_View()          ' 検索
            Case Windows.Forms.Keys.F12
                DialogResult = Windows.Forms.DialogResult.Yes      ' 戻り値(処理結果)

                ' 画面(FORM)を閉じる
                Me.Close()
        End Select

    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        DialogResult = Windows.Forms.DialogResult.Cancel      ' 戻り値(処理結果)

        ' 画面(FORM)を閉じる
        Me.Close()
    End Sub

    Private Sub btnSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectAll.Click
        Call SelectAll()
    End Sub

    Private Sub btnCancelAll_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelAll.Click
        Dim intRow As Integer

        ' When the grid is empty, RowCount is 0 and the loop does not run.
        For intRow = 0 To dgvJanList.RowCount - 1
            dgvJanList.Rows(intRow).Cells("chkSelect").Value = False
        Next

    End Sub

    Private Sub btnSelectRange_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectRange.Click
        Dim intRow As Integer

        For intRow = 0 To dgvJanList.RowCount - 1
            ' Copies the grid highlight into the checks, so rows that are not highlighted are
            ' unchecked. For example, highlighting rows 2 and 3 of 5 leaves exactly those two rows
            ' checked.
            dgvJanList.Rows(intRow).Cells("chkSelect").Value = dgvJanList.Rows(intRow).Selected
        Next

    End Sub

    Private Sub btn検索_Click(sender As System.Object, e As System.EventArgs) Handles btn検索.Click
        Call Search_View()          ' 検索
    End Sub

    Private Sub btn選択確定_Click(sender As System.Object, e As System.EventArgs) Handles btn選択確定.Click
        DialogResult = Windows.Forms.DialogResult.Yes      ' 戻り値(処理結果)

        ' 画面(FORM)を閉じる
        Me.Close()
    End Sub

    Private Sub txtMaker_Validated(sender As Object, e As System.EventArgs) Handles txtMaker.Validated
        ' Runs after focus leaves the box, so the name label follows both a typed code and a code
        ' filled in by the lookup dialog.
        lblMakerNM.Text = fncGetNM_MyTable(gdtbMAKER, modMyTool.fncCheck_CInt(txtMaker.Text))
        lblMakerNM.Refresh()
    End Sub

    Private Sub txtMaker_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtMaker.KeyDown
        lblMessage.Text = ""

        ' Home opens the same lookup dialog as a double-click.
        If e.KeyCode = Windows.Forms.Keys.Home Then
            Call txtMaker_DoubleClick(sender, e)
        End If

    End Sub

    Private Sub txtMaker_DoubleClick(sender As Object, e As System.EventArgs) Handles txtMaker.DoubleClick
        Const conCON_Maker As Integer = 9               ' コンボ一覧 メーカー

        ' Sets up the shared lookup dialog for the maker list with a code range of 0 to 999999999.
        ' Its output is used only when mblnOutFlag is True.
        With gFrmMs_Get
            .mintInKaisya = gintIni会社
            .mintInMaster = conCON_Maker
            .mblnInCond1_Flag = True            ' *****+
            .mstrInCond1_Name = "メーカー:"
            .mlngInCond1_From = 0
            .mlngInCond1_To = 999999999
        End With
        gFrmMs_Get.ShowDialog()

        With gFrmMs_Get
            If .mblnOutFlag = True Then
                txtMaker.Text = .mlngOutCD.ToString
                ' Moving focus off txtMaker raises txtMaker_Validated, which fills lblMakerNM for
                ' the chosen code.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            Else
                txtMaker.Focus()

            End If
        End With

        lblMakerNM.Refresh()

    End Sub

    Private Sub txtBumon_Validated(sender As Object, e As System.EventArgs) Handles txtBumon.Validated
        lblBumonNM.Text = fncGetNM_MyTable(gdtbBUMON, modMyTool.fncCheck_CInt(txtBumon.Text))
        lblBumonNM.Refresh()
    End Sub

    Private Sub txtBumon_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtBumon.KeyDown
        lblMessage.Text = ""

        ' Enter moves focus to the search button but does not run the search itself. Leaving the
        ' box also raises txtBumon_Validated.
        If e.KeyCode = Windows.Forms.Keys.Return Then
            Me.ActiveControl = btn検索

        ElseIf e.KeyCode = Windows.Forms.Keys.Home Then
            Call txtBumon_DoubleClick(sender, e)

        End If

    End Sub

    Private Sub txtBumon_DoubleClick(sender As Object, e As System.EventArgs) Handles txtBumon.DoubleClick
        Const conCON_Bumon As Integer = 5               ' コンボ一覧 アイテム

        With gFrmMs_Get
            .mintInKaisya = gintIni会社
            .mintInMaster = conCON_Bumon
            .mblnInCond1_Flag = True            ' *****+
            .mstrInCond1_Name = "アイテム:"
            .mlngInCond1_From = 0
            ' The item lookup uses a narrower range of 0 to 9999.
            .mlngInCond1_To = 9999
        End With
        gFrmMs_Get.ShowDialog()

        With gFrmMs_Get
            If .mblnOutFlag = True Then
                txtBumon.Text = .mlngOutCD.ToString
                Me.ActiveControl = btn検索
            Else
                txtBumon.Focus()

            End If
        End With

        lblBumonNM.Refresh()

    End Sub

    Private Sub dgvJanList_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvJanList.CellContentClick
        Dim blnSelect As Boolean

        ' Header clicks arrive with RowIndex -1. A click on the text of another column leaves the
        ' check alone.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> chkSelect.Index Then Exit Sub

        ' CBool turns a cell that was never set (Nothing) into False, so the first click on such a
        ' cell checks it.
        blnSelect = CBool(dgvJanList.Rows(e.RowIndex).Cells("chkSelect").Value)
        dgvJanList.Rows(e.RowIndex).Cells("chkSelect").Value = Not (blnSelect)

    End Sub

    Private Sub SelectAll()
        Dim intRow As Integer

        For intRow = 0 To dgvJanList.RowCount - 1
            dgvJanList.Rows(intRow).Cells("chkSelect").Value = True
        Next

    End Sub

    Private Sub Search_View()
        Dim strSQL As String
        Dim dtbView As DataTable

        ' The SQL is built before the wait cursor is shown.
        strSQL = MakeSQL_HinbanList()

        dtbView = New DataTable

        Me.Cursor = Cursors.WaitCursor
        lblMessage.Text = " 検索中・・・"
        Me.Refresh()

        With gobjTenpo

            ' If the query does not succeed, neither branch runs, so the grid keeps whatever it
            ' showed before.
            If .pfcSQL_DataTable_EXEC(strSQL, dtbView) = True Then
                If dtbView.Rows.Count > 0 Then
                    dgvJanList.DataSource = dtbView
                    ' SelectAll walks the grid rows, so it must run after binding. Every hit
                    ' therefore starts out checked.
                    Call SelectAll()
                    dgvJanList.Refresh()
                    dgvJanList.Focus()
                    lblMessage.Text = "データを選択します"
                Else
                    ' An empty table is still bound so that results from an earlier search are
                    ' cleared.
                    dgvJanList.DataSource = dtbView
                    lblMessage.Text = "該当の商品データはありません"
                    Me.ActiveControl = txtMaker
                End If

            End If
        End With

        ' The cursor is reset on every path, whether the search had hits, had none or failed.
        Me.Cursor = Cursors.Default
        Me.Refresh()

    End Sub

    Private Function MakeSQL_HinbanList() As String
        Dim intMaker As Integer
        Dim intBumon As Integer
        Dim intTenpo As Integer
        Dim strSQL As String

        ' The codes go into the SQL as numeric text produced from Integer values, never as the raw
        ' text box contents.
        intMaker = modMyTool.fncCheck_CInt(txtMaker.Text)
        intBumon = modMyTool.fncCheck_CInt(txtBumon.Text)

        intTenpo = modMyTool.fncCheck_CInt(txtTenpo.Text)

        strSQL = " select "
        ' Grouping by HINBAN with MAX merges several SYOHN rows for the same number into one grid
        ' row. For example, two rows for one HINBAN with UKINS 100 and 120 become a single row
        ' with UKINS 120. nvl replaces nulls with a blank or 0.
        strSQL = strSQL & "   nvl(A.HINBAN , ' ')  as HINBAN "
        strSQL = strSQL & "  ,max(nvl(A.NM , ' ')) as NM     "
        strSQL = strSQL & "  ,max(nvl(A.UKINS, 0)) as UKINS  "
        strSQL = strSQL & " FROM SYOHN A "
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & "       A.KAISYA  = " & gintIni会社
        ' Only rows with DELDATE 0 and a positive ZKOSU are listed.
        strSQL = strSQL & "   AND A.DELDATE = 0 "
        strSQL = strSQL & "   AND A.MAKER = " & intMaker.ToString
        strSQL = strSQL & "   AND A.BUMON = " & intBumon.ToString
        strSQL = strSQL & "   AND A.ZKOSU > 0 "

        ' The store filter is added only when the store differs from C_本部店舗 and gintSyohnTenpoLock
        ' is 0. For example, store 12 with the lock at 0 adds "AND A.TENPO = 12"; otherwise all
        ' stores are searched.
        If intTenpo <> C_本部店舗 And gintSyohnTenpoLock = 0 Then
            strSQL = strSQL & "   AND A.TENPO = " & intTenpo.ToString
        End If

        strSQL = strSQL & " group by A.HINBAN"
        strSQL = strSQL & " order by A.HINBAN"

        Return strSQL

    End Function

    Private Function fncCheckSameJAN(ByVal lngJAN As Long, ByVal intMaxMRow As Integer) As Boolean
        Dim intRow As Integer

        For intRow = 1 To intMaxMRow + 1
        Next

        Return False

    End Function

End Class
