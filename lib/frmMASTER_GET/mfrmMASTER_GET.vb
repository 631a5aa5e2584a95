Imports System.Data.OracleClient

Namespace frmMASTER_GET

    ''' <summary>
    ''' マスター照会: mintInMaster (3 店舗, 5 部門, 9 メーカー, 14 担当者) のコードと名称を一覧し、
    ''' 選んだ行を mlngOutCD, mstrOutNM に返す (mblnOutFlag = True)。同じインスタンスを何度も表示する。
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits Form

        ''' <summary>
        ''' The list query runs on this connection, so it must already be open.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjCmn As clsCommDB.mclsCommDB

        '入力
        Public mintInKaisya As Integer
        ''' <summary>
        ''' 3, 5, 9 and 14 select TENPO, BUMON, MAKER and TANTO. Any other value leaves the table
        ''' name empty, so the query fails, is logged, and the list stays empty.
        ''' </summary>
        Public mintInMaster As Integer
        ''' <summary>
        ''' When False, the range panel is hidden and the query does not filter by code.
        ''' </summary>
        Public mblnInCond1_Flag As Boolean         'コード範囲で絞込む
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long

        '出力
        Public mblnOutFlag As Boolean              'True=選択あり
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""

        Private Const C_ID As String = "frmMASTER_GET"

        Friend pnlCond As New Panel With {.Name = "pnlCond", .Dock = DockStyle.Top, .Height = 36}
        Friend lblCond1 As New Label With {.Name = "lblCond1", .Location = New Point(8, 10), .AutoSize = True}
        Friend txtCond1From As New TextBox With {.Name = "txtCond1From", .Location = New Point(90, 6), .Width = 90, .MaxLength = 10}
        Friend txtCond1To As New TextBox With {.Name = "txtCond1To", .Location = New Point(205, 6), .Width = 90, .MaxLength = 10}
        Friend WithEvents btnSearch As New Button With {.Name = "btnSearch", .Text = "検索", .Location = New Point(305, 5)}
        Friend WithEvents dgvList As New DataGridView With {.Name = "dgvList", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .MultiSelect = False, .RowHeadersVisible = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Friend WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "決定", .Location = New Point(8, 8)}
        Friend WithEvents btnExit As New Button With {.Name = "btnExit", .Text = "戻る", .Location = New Point(90, 8)}

        Public Sub New()
            Me.Text = "マスター照会"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(400, 420)
            ' The column order matters. Rows.Add passes CD then NM, and the selection code reads
            ' Cells(0) as the code and Cells(1) as the name.
            dgvList.Columns.Add("CD", "コード")
            dgvList.Columns.Add("NM", "名称")
            dgvList.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            pnlCond.Controls.AddRange(New Control() {lblCond1, txtCond1From, New Label With {.Text = "～", .Location = New Point(184, 10), .AutoSize = True}, txtCond1To, btnSearch})
            Dim pnlButton As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
            pnlButton.Controls.AddRange(New Control() {btnOK, btnExit})
            ' Docking is applied in reverse add order, so the Fill grid added first takes the
            ' space left by the top and bottom panels.
            Me.Controls.AddRange(New Control() {dgvList, pnlCond, pnlButton})
        End Sub

        '表示のたびに条件を入力値に戻して検索する
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            ' Events caused by hiding the form are ignored.
            If Not Me.Visible Then Exit Sub
            mblnOutFlag = False
            pnlCond.Visible = mblnInCond1_Flag
            lblCond1.Text = mstrInCond1_Name
            ' The range boxes are reloaded from the input fields on every show, so range edits
            ' from a previous show are lost.
            txtCond1From.Text = mlngInCond1_From.ToString
            txtCond1To.Text = mlngInCond1_To.ToString
            ' Searching on every show means the list reflects the current inputs and the current
            ' table contents.
            subSearch()
            Me.ActiveControl = dgvList
        End Sub

        '一覧の検索 (範囲は画面の入力値)
        Private Sub subSearch()
            Dim strTBL As String = ""
            Select Case mintInMaster
                Case 3 : strTBL = "TENPO"
                Case 5 : strTBL = "BUMON"
                Case 9 : strTBL = "MAKER"
                Case 14 : strTBL = "TANTO"
            End Select
            ' Only the table name is concatenated into the SQL; the company code and the range are
            ' bound as parameters.
            Dim strSQL As String = " select CD, NM from " & strTBL & " where KAISYA = :KAISYA"
            If mblnInCond1_Flag Then strSQL &= " and CD between :CD_FROM and :CD_TO"
            strSQL &= " order by CD"

            ' The list is cleared before the query, so a failed query leaves it empty.
            dgvList.Rows.Clear()
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintInKaisya)
                If mblnInCond1_Flag Then
                    ' Val reads only the leading number. For example, "12a" gives 12, and text
                    ' with no leading digits gives 0.
                    cmd.Parameters.AddWithValue("CD_FROM", CLng(Val(txtCond1From.Text)))
                    cmd.Parameters.AddWithValue("CD_TO", CLng(Val(txtCond1To.Text)))
                End If
                Using dtr As OracleDataReader = cmd.ExecuteReader()
                    While dtr.Read()
                        dgvList.Rows.Add(dtr("CD"), dtr("NM"))
                    End While
                End Using
            Catch ex As Exception
                mobjCmn.psbログ出力ERR(C_ID, strSQL)
            End Try
            ' The first row is made current, so Enter or 決定 works without a click.
            If dgvList.Rows.Count > 0 Then dgvList.CurrentCell = dgvList(0, 0)
        End Sub

        '選択行を返して閉じる
        Private Sub subSelect()
            ' With no current row, nothing happens and the dialog stays open.
            If dgvList.CurrentRow Is Nothing Then Exit Sub
            mlngOutCD = CLng(dgvList.CurrentRow.Cells(0).Value)
            mstrOutNM = Convert.ToString(dgvList.CurrentRow.Cells(1).Value)
            mblnOutFlag = True
            ' Setting DialogResult closes the form when it was shown modally.
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
            subSearch()
            dgvList.Focus()
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            subSelect()
        End Sub

        Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            ' A double-click on the header has RowIndex -1 and is ignored.
            If e.RowIndex >= 0 Then subSelect()
        End Sub

        Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
            ' Closing leaves mblnOutFlag False.
            Me.Close()
        End Sub

        'Enter: 一覧では決定、範囲の入力では検索。 Escape: 戻る
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' ProcessCmdKey sees Enter before the grid does, so Enter selects the current row
            ' instead of moving down a row.
            If keyData = Keys.Enter AndAlso Me.ActiveControl Is dgvList Then
                subSelect()
                Return True
            ElseIf keyData = Keys.Enter AndAlso (Me.ActiveControl Is txtCond1From OrElse Me.ActiveControl Is txtCond1To) Then
                ' PerformClick runs the search and then moves focus to the list.
                btnSearch.PerformClick()
                Return True
            ElseIf keyData = Keys.Escape Then
                ' Escape closes the form from any control.
                Me.Close()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
