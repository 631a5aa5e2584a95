Namespace cntFkeyPanel

    ''' <summary>
    ''' ファンクションキーパネル: 24 スロット（13～24 は Shift+F1～F12）を 12 個のボタン 1 段で表示し、
    ''' ガイド行を持つ。キー・クリックで使用可のスロットの cntFkey_Down を起こす。
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        ''' <summary>
        ''' Index 1–12 is the F1–F12 row and 13–24 is the Shift row. Index 0 is reset by mcntFP_Init
        ''' but never shown.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean   '使用可
        Public mcntFPstrL_NAME(24) As String    'キー名
        Public mcntFPstrB_NAME(24) As String    '表示名
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""      'ガイド行

        ''' <summary>
        ''' Carries the slot number, 1–24.
        ''' </summary>
        Public Event cntFkey_Down(ByVal e As Integer)
        ''' <summary>
        ''' Raised with True on mouse press and False on release, along with the slot for the row
        ''' shown at that moment.
        ''' </summary>
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private mintRow As Integer = 1          '表示中の段（1: F1～F12、2: Shift+F1～F12）
        ''' <summary>
        ''' Indexes 1–12 are used; index 0 is never created.
        ''' </summary>
        Private mbtnF(12) As FkeyButton
        Private mlblMsg As Label

        'フォーカスを取らないボタン（入力中の項目からフォーカスを移さない）
        Private Class FkeyButton
            Inherits Button
            Public Sub New()
                ' Turning off Selectable means a click does not take focus from the field being
                ' edited, so that field is not validated by the click.
                SetStyle(ControlStyles.Selectable, False)
                TabStop = False
            End Sub
        End Class

        Public Sub New()
            Me.Font = New Font(Me.Font.FontFamily, 10)
            mlblMsg = New Label With {.AutoSize = False, .Location = New Point(2, 2), .Size = New Size(1008, 24), _
                                      .BorderStyle = BorderStyle.Fixed3D, .TextAlign = ContentAlignment.MiddleLeft}
            Me.Controls.Add(mlblMsg)
            For i As Integer = 1 To 12
                ' Tag holds the button number. For example, button 12 sits at x = 2 + 11 × 84 =
                ' 926, so with width 82 it ends at 1008, inside the 1012-wide panel.
                mbtnF(i) = New FkeyButton With {.Location = New Point(2 + (i - 1) * 84, 30), .Size = New Size(82, 66), .Tag = i}
                AddHandler mbtnF(i).Click, AddressOf subBtn_Click
                AddHandler mbtnF(i).MouseDown, AddressOf subBtn_MouseDown
                AddHandler mbtnF(i).MouseUp, AddressOf subBtn_MouseUp
                Me.Controls.Add(mbtnF(i))
            Next
            Me.Size = New Size(1012, 100)
            ' Every slot starts disabled and blank until the screen fills the arrays and calls
            ' cntsubFP_Disp.
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1: 1 段目表示、2: 2 段目表示（Shift 押下中）、5: ガイド行表示</summary>
        Public Sub cntsubFP_Disp(ByVal intDisp As Integer)
            ' Buttons only change when this method is called, so the screen must call it after
            ' editing the arrays. Values other than 1, 2 and 5 do nothing.
            Select Case intDisp
                Case 1, 2
                    mintRow = intDisp
                    For i As Integer = 1 To 12
                        ' For example, with row 2 shown, button 3 maps to slot 3 + 12 = 15.
                        Dim intSlot As Integer = fncSlot(i)
                        With mbtnF(i)
                            .Text = mcntFPstrL_NAME(intSlot) & vbCrLf & mcntFPstrB_NAME(intSlot)
                            .BackColor = mcntFPcolBColor(intSlot)
                            .ForeColor = mcntFPcolFColor(intSlot)
                            ' A slot whose flag is False shows a disabled button.
                            .Enabled = mcntFPintF_FUNC(intSlot)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
            End Select
        End Sub

        ''' <summary>画面の KeyDown から F1～F12（1～12）。2 段目表示中は 13～24。</summary>
        Public Sub cntFkey_Down_Chk(ByVal intI As Integer)
            ' While row 2 is shown, F3 becomes slot 15. Slots outside 1–24 and disabled slots
            ' raise nothing.
            If mintRow = 2 Then intI += 12
            If 1 <= intI AndAlso intI <= 24 AndAlso mcntFPintF_FUNC(intI) Then
                RaiseEvent cntFkey_Down(intI)
            End If
        End Sub

        'Focus() で受けたら画面のアクティブ項目になる（直前の項目の検証を走らせる。Mono はしない）
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Dim frm As Form = FindForm()
            If frm IsNot Nothing AndAlso frm.ActiveControl IsNot Me Then
                ' Setting ActiveControl runs validation on the control that was active before. If
                ' that validation cancels, ActiveControl stays on the other control.
                frm.ActiveControl = Me
                '検証エラーならその項目へ戻す
                If frm.ActiveControl IsNot Me AndAlso frm.ActiveControl IsNot Nothing Then frm.ActiveControl.Focus()
            End If
        End Sub

        Private Function fncSlot(ByVal intBtn As Integer) As Integer
            Return intBtn + (mintRow - 1) * 12
        End Function

        Private Sub subBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' The FUNC flag is checked again, so a click on a disabled slot raises nothing.
            Dim intSlot As Integer = fncSlot(CInt(CType(sender, Control).Tag))
            If mcntFPintF_FUNC(intSlot) Then RaiseEvent cntFkey_Down(intSlot)
        End Sub

        Private Sub subBtn_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent cntFkey_Mouse(True, fncSlot(CInt(CType(sender, Control).Tag)))
        End Sub

        Private Sub subBtn_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent cntFkey_Mouse(False, fncSlot(CInt(CType(sender, Control).Tag)))
        End Sub

    End Class

End Namespace
