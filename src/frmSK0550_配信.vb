''' <summary>
''' 配信店舗選択 (F12 実行から)。 入力: mintInTenpo (画面の店舗), mdtbInTenpo (店舗 CD, NM)。
''' Yes で戻るとき、チェックした店舗コードが mlstSelTenpo に入る。
''' </summary>
Public Class frmSK0550_配信

    Public mintInTenpo As Integer
    Public mdtbInTenpo As DataTable
    Public mlstSelTenpo As New List(Of Integer)

    Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        With Me           ' フォームパラメータ設定
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent
            .KeyPreview = True
        End With
    End Sub

    Private Sub frmSK0550_配信_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 入力の店舗だけチェックして一覧を作る
        dgvTenpo.Rows.Clear()
        For Each dtrow As DataRow In mdtbInTenpo.Rows
            dgvTenpo.Rows.Add(dtrow("CD"), dtrow("NM"), CInt(dtrow("CD")) = mintInTenpo)
        Next
        Me.ActiveControl = dgvTenpo
    End Sub

    Private Sub frmSK0550_配信_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F1
                Call btnExit_Click(sender, e)
            Case Windows.Forms.Keys.F12
                Call btnOK_Click(sender, e)
        End Select
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        DialogResult = Windows.Forms.DialogResult.Cancel      ' 戻り値(処理結果)
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        mlstSelTenpo.Clear()
        For Each dgvRow As DataGridViewRow In dgvTenpo.Rows
            If CBool(dgvRow.Cells("chkSelect").Value) Then
                mlstSelTenpo.Add(CInt(dgvRow.Cells("CD").Value))
            End If
        Next
        ' With no store ticked the dialog stays open: Execute would begin a transaction that it never ends.
        If mlstSelTenpo.Count = 0 Then
            lblMessage.Text = "配信する店舗を選択して下さい。"
            Exit Sub
        End If
        DialogResult = Windows.Forms.DialogResult.Yes      ' 戻り値(処理結果)
        Me.Close()
    End Sub

    ' The grid is read-only, so a click on the check cell flips it here.
    Private Sub dgvTenpo_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTenpo.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex <> chkSelect.Index Then Exit Sub
        With dgvTenpo.Rows(e.RowIndex).Cells("chkSelect")
            .Value = Not CBool(.Value)
        End With
    End Sub

End Class
