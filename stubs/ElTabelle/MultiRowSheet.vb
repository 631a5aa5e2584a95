' GrapeCity ElTabelle の MultiRowSheet (市販の明細グリッド) の代替。
' UserControl の中に DataGridView を置く: カーソルがシート内 (編集中のセルでも) にある間、
' フォームの ActiveControl はこのシートになる。1レコード = 1行。
Imports System.ComponentModel

Namespace GrapeCity.Win.ElTabelle

    Public Class MultiRowSheet
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents mdgv As MGrid
        Private mData As TemplateData
        Private menmEdit As EditType = EditType.InsertOnly
        Private mintBusy As Integer          ' シート自身がカーソルを動かしている間 > 0
        Private mblnAlternate As Boolean
        Private mcolPattern As Color()
        Private mctlEdit As Control

        Public ReadOnly Property RowHeaders As MRowHeaders
        Public ReadOnly Property ColumnHeaders As MColumnHeaders
        Public ReadOnly Property RowFooters As New MRowFooters
        Public ReadOnly Property Shortcuts As New ShortcutCollection
        Public Property KeepHighlighted As Boolean      ' 選択の強調を残すか (この代替では見た目を変えない)
        Public Property HighlightEditText As Boolean
        Public Property ExitOnArrows As Boolean

        Public Event EnterEdit As EventHandler(Of MEnterEditEventArgs)
        Public Event LeaveCell As EventHandler(Of MLeaveCellEventArgs)
        Public Event CellNotify As EventHandler(Of MCellNotifyEventArgs)

        Public Sub New()
            mdgv = New MGrid(Me)
            With mdgv
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .RowHeadersWidth = 44
            End With
            RowHeaders = New MRowHeaders(mdgv)
            ColumnHeaders = New MColumnHeaders(mdgv)
            Controls.Add(mdgv)
        End Sub

        ' 遅らせる初期化はない。
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region " テンプレートと行 "

        Public Property Data As TemplateData
            Get
                Return mData
            End Get
            Set(value As TemplateData)
                mData = value
                mdgv.Rows.Clear()
                mdgv.Columns.Clear()
                For Each arrCol As String() In value.Columns
                    Dim col As DataGridViewColumn
                    Select Case arrCol(1)
                        Case "N"
                            col = New DataGridViewColumn(New MNumberCell)
                            col.ValueType = GetType(Decimal)
                            col.DefaultCellStyle.Format = MCell.C_FORMAT
                            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "C"
                            col = New DataGridViewCheckBoxColumn
                        Case Else
                            col = New DataGridViewTextBoxColumn
                            col.ValueType = GetType(String)
                    End Select
                    col.Name = arrCol(0)
                    col.Width = CInt(arrCol(3))
                    col.HeaderText = arrCol(4)
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    ' チェック列はクリックで変わらないよう読取専用 (Space とダブルクリックで変える)
                    col.ReadOnly = arrCol(2) <> "1" OrElse arrCol(1) = "C"
                    mdgv.Columns.Add(col)
                Next
            End Set
        End Property

        Private Function Kind(intCol As Integer) As Char
            Return mData.Columns(intCol)(1)(0)
        End Function

        Private Function Typed(intCol As Integer) As Boolean
            Return mData.Columns(intCol)(2) = "1"
        End Function

        ' 行数。増やした行は 0 / "" / 0 で始まる。
        Public Property MaxMRows As Integer
            Get
                Return mdgv.RowCount
            End Get
            Set(value As Integer)
                mintBusy += 1
                Try
                    Do While mdgv.RowCount > value
                        mdgv.Rows.RemoveAt(mdgv.RowCount - 1)
                    Loop
                    Do While mdgv.RowCount < value
                        ClearRow(mdgv.Rows.Add())
                    Loop
                Finally
                    mintBusy -= 1
                End Try
            End Set
        End Property

        Private Sub ClearRow(intRow As Integer)
            For intCol As Integer = 0 To mdgv.ColumnCount - 1
                Me(intRow, mdgv.Columns(intCol).Name).Value = Nothing
            Next
        End Sub

        Public Sub Clear()
            mintBusy += 1
            Try
                Commit()
                For intRow As Integer = 0 To mdgv.RowCount - 1
                    ClearRow(intRow)
                    mdgv.Rows(intRow).HeaderCell.Value = Nothing
                Next
            Finally
                mintBusy -= 1
            End Try
        End Sub

        Default Public ReadOnly Property Item(intRow As Integer, strKey As String) As MCell
            Get
                Dim cell As DataGridViewCell = mdgv.Rows(intRow).Cells(strKey)
                Return New MCell(cell, Kind(cell.ColumnIndex))
            End Get
        End Property

#End Region

#Region " 表示と入力の設定 "

        Public Property ScrollBars As ScrollBars
            Get
                Return mdgv.ScrollBars
            End Get
            Set(value As ScrollBars)
                mdgv.ScrollBars = value
            End Set
        End Property

        Public Property AllowUserToAddMRows As Boolean
            Get
                Return mdgv.AllowUserToAddRows
            End Get
            Set(value As Boolean)
                mdgv.AllowUserToAddRows = value
            End Set
        End Property

        Public Property EditType As EditType
            Get
                Return menmEdit
            End Get
            Set(value As EditType)
                menmEdit = value
                If value = ElTabelle.EditType.InsertOnly Then
                    StartEdit()
                Else
                    mintBusy += 1
                    Commit()
                    mintBusy -= 1
                End If
            End Set
        End Property

        ' 奇数行・偶数行の背景色
        Public Property AlternateMRowColor As Boolean
            Get
                Return mblnAlternate
            End Get
            Set(value As Boolean)
                mblnAlternate = value
                SetRowColor()
            End Set
        End Property

        Public Property MRowColorPattern As Color()
            Get
                Return mcolPattern
            End Get
            Set(value As Color())
                mcolPattern = value
                SetRowColor()
            End Set
        End Property

        Private Sub SetRowColor()
            Dim blnOn As Boolean = mblnAlternate AndAlso mcolPattern IsNot Nothing AndAlso mcolPattern.Length > 0
            mdgv.RowsDefaultCellStyle.BackColor = If(blnOn, mcolPattern(0), Color.Empty)
            mdgv.AlternatingRowsDefaultCellStyle.BackColor = If(blnOn, mcolPattern(1 Mod mcolPattern.Length), Color.Empty)
        End Sub

#End Region

#Region " カーソル "

        Public ReadOnly Property ActiveMRowIndex As Integer
            Get
                If mdgv.CurrentCell Is Nothing Then Return -1
                Return mdgv.CurrentCell.RowIndex
            End Get
        End Property

        Public ReadOnly Property ActiveCellKey As String
            Get
                If mdgv.CurrentCell Is Nothing Then Return ""
                Return mdgv.Columns(mdgv.CurrentCell.ColumnIndex).Name
            End Get
        End Property

        Public ReadOnly Property ActiveCell As MCell
            Get
                If mdgv.CurrentCell Is Nothing Then Return Nothing
                Return New MCell(mdgv.CurrentCell, Kind(mdgv.CurrentCell.ColumnIndex))
            End Get
        End Property

        ' コードから動かすとき LeaveCell は起きない。
        Public Property ActivePosition As MPosition
            Get
                If mdgv.CurrentCell Is Nothing Then Return New MPosition(-1, -1, 0)
                Return New MPosition(mdgv.CurrentCell.RowIndex, mdgv.CurrentCell.ColumnIndex, 0)
            End Get
            Set(value As MPosition)
                MoveTo(value.MRow, value.Column)
            End Set
        End Property

        Public Sub KeyAction(enmAction As MKeyAction)
            DoAction(enmAction, False)
        End Sub

        Public Shadows Function Focus() As Boolean
            If Not mdgv.ContainsFocus Then mdgv.Focus()
            Return mdgv.ContainsFocus
        End Function

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            mdgv.Focus()
        End Sub

        ' Tab into the sheet: the field being left is checked first, and a failed check keeps the cursor there.
        Protected Overrides Sub [Select](directed As Boolean, forward As Boolean)
            Dim frm As Form = FindForm()
            If frm IsNot Nothing AndAlso frm.ActiveControl IsNot Me Then
                frm.ActiveControl = Me
                If frm.ActiveControl IsNot Me Then Exit Sub
            End If
            MyBase.Select(directed, forward)
        End Sub

        ' blnUser: キー操作なら、動く前に LeaveCell を起こす。
        Private Sub DoAction(enmAction As MKeyAction, blnUser As Boolean)
            If blnUser Then
                If mdgv.CurrentCell Is Nothing OrElse Not LeaveOk() Then Exit Sub
            End If
            Dim cell As DataGridViewCell = mdgv.CurrentCell
            Dim intRow As Integer = -1
            Dim intCol As Integer = -1
            Select Case enmAction
                Case MKeyAction.LastMCell
                    intRow = mdgv.RowCount - 1
                    intCol = mdgv.ColumnCount - 1
                Case MKeyAction.PriorRowMCell
                    If cell IsNot Nothing Then
                        intRow = cell.RowIndex - 1
                        intCol = cell.ColumnIndex
                    End If
                Case MKeyAction.NextRowMCell2
                    intRow = If(cell Is Nothing, 0, cell.RowIndex)
                    intCol = NextTyped(If(cell Is Nothing, -1, cell.ColumnIndex))
                    If intCol < 0 Then
                        intRow += 1
                        intCol = NextTyped(-1)
                    End If
            End Select
            If 0 <= intRow AndAlso intRow < mdgv.RowCount AndAlso 0 <= intCol Then MoveTo(intRow, intCol)
        End Sub

        Private Function NextTyped(intCol As Integer) As Integer
            For intI As Integer = intCol + 1 To mdgv.ColumnCount - 1
                If Typed(intI) Then Return intI
            Next
            Return -1
        End Function

        Private Sub MoveTo(intRow As Integer, intCol As Integer)
            mintBusy += 1
            Try
                Commit()
                mdgv.CurrentCell = mdgv.Rows(intRow).Cells(intCol)
            Finally
                mintBusy -= 1
            End Try
            StartEdit()
        End Sub

        ' 編集中の値を確定する。フォーカスがシートに無ければ取りに行かない。
        Private Sub Commit()
            If mdgv.IsCurrentCellInEditMode Then
                mdgv.EndEdit(If(mdgv.ContainsFocus, DataGridViewDataErrorContexts.Commit, DataGridViewDataErrorContexts.LeaveControl))
            End If
        End Sub

        ' 値を確定してから LeaveCell。Cancel ならそのセルで編集を続ける。
        Private Function LeaveOk() As Boolean
            Dim e As New MLeaveCellEventArgs
            Dim blnFocus As Boolean = mdgv.ContainsFocus
            mintBusy += 1
            Try
                Commit()
                RaiseEvent LeaveCell(Me, e)
                ' メッセージ表示などで外れたフォーカスを戻す (フォームがまだこのシートを指すとき)
                If blnFocus AndAlso Not mdgv.ContainsFocus AndAlso FindForm() IsNot Nothing AndAlso FindForm().ActiveControl Is Me Then mdgv.Focus()
            Finally
                mintBusy -= 1
            End Try
            If e.Cancel Then StartEdit()
            Return Not e.Cancel
        End Function

        ' 入力列に来たら編集を始めて EnterEdit。
        Private Sub StartEdit()
            Dim cell As DataGridViewCell = mdgv.CurrentCell
            If mintBusy > 0 OrElse cell Is Nothing OrElse Not mdgv.ContainsFocus OrElse
                menmEdit <> ElTabelle.EditType.InsertOnly OrElse Not Typed(cell.ColumnIndex) Then Exit Sub
            If Kind(cell.ColumnIndex) <> "C"c Then
                If Not cell.IsInEditMode AndAlso Not mdgv.BeginEdit(HighlightEditText) Then Exit Sub
                If Not mdgv.EditingControl.Focused Then mdgv.EditingControl.Focus()
            End If
            RaiseEvent EnterEdit(Me, New MEnterEditEventArgs)
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Dim arrAction As Array = Nothing
            If Shortcuts.Actions.TryGetValue(keyData, arrAction) Then
                Dim blnDone As Boolean = False
                For Each objAction As Object In arrAction
                    If CInt(objAction) >= 0 Then
                        DoAction(CType(CInt(objAction), MKeyAction), True)
                        blnDone = True
                    End If
                Next
                If blnDone Then Return True
            End If
            ' Space はチェック列を反転 (入力可のときだけ)
            Dim cell As DataGridViewCell = mdgv.CurrentCell
            If keyData = Keys.Space AndAlso cell IsNot Nothing AndAlso Kind(cell.ColumnIndex) = "C"c Then
                If menmEdit = ElTabelle.EditType.InsertOnly AndAlso Typed(cell.ColumnIndex) Then cell.Value = Not CBool(cell.Value)
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

#End Region

#Region " 内側のグリッドの出来事 "

        Private Sub mdgv_GotFocus(sender As Object, e As EventArgs) Handles mdgv.GotFocus
            StartEdit()
        End Sub

        Private Sub mdgv_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles mdgv.CellBeginEdit
            If menmEdit <> ElTabelle.EditType.InsertOnly Then e.Cancel = True
        End Sub

        Private Sub mdgv_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles mdgv.EditingControlShowing
            If e.Control IsNot mctlEdit Then
                mctlEdit = e.Control
                AddHandler mctlEdit.KeyDown, AddressOf mdgv_KeyDown
            End If
        End Sub

        Private Sub mdgv_KeyDown(sender As Object, e As KeyEventArgs) Handles mdgv.KeyDown
            OnKeyDown(e)
        End Sub

        Private Sub mdgv_DoubleClick(sender As Object, e As EventArgs) Handles mdgv.DoubleClick
            OnDoubleClick(e)
        End Sub

        Private Sub mdgv_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles mdgv.CellMouseDoubleClick
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            RaiseEvent CellNotify(Me, New MCellNotifyEventArgs(CellNotifyEvents.DoubleClick, New MPosition(e.RowIndex, e.ColumnIndex, 0)))
        End Sub

        ' マウスや矢印キーでカーソルが動くときも、先に LeaveCell を起こす。
        Private Class MGrid
            Inherits DataGridView
            Private ReadOnly mSheet As MultiRowSheet

            Public Sub New(sheet As MultiRowSheet)
                mSheet = sheet
            End Sub

            Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean,
                                                                 validateCurrentCell As Boolean, throughMouseClick As Boolean) As Boolean
                Dim cell As DataGridViewCell = CurrentCell
                If mSheet.mintBusy = 0 AndAlso cell IsNot Nothing AndAlso 0 <= columnIndex AndAlso
                    (cell.ColumnIndex <> columnIndex OrElse cell.RowIndex <> rowIndex) Then
                    If Not mSheet.LeaveOk() Then Return False
                End If
                If Not MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick) Then Return False
                mSheet.StartEdit()
                Return True
            End Function

            ' シートから離れるとき、値だけ確定して編集欄は残す。Mono では離れる途中で編集欄を
            ' 外すと (DataGridView の OnLeave の EndEdit)、フォーカスがシートへ引き戻されて行き先に届かない。
            Protected Overrides Sub OnLeave(e As EventArgs)
                If IsCurrentCellInEditMode AndAlso CommitEdit(DataGridViewDataErrorContexts.LeaveControl) Then
                    EditingControl.Text = CStr(CurrentCell.FormattedValue)
                End If
            End Sub

            ' Mono の DataGridView は編集中、編集欄が受けるキーをフォームの KeyPreview へ回さない。
            ' カーソルを動かすキー (ExitOnArrows なら矢印は常に) のほかは、親 (フォームまで) へ回す。
            Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
                Const WM_KEYDOWN As Integer = &H100
                If m.Msg <> WM_KEYDOWN OrElse Not IsCurrentCellInEditMode Then Return MyBase.ProcessKeyPreview(m)
                Dim key As Keys = CType(m.WParam.ToInt32(), Keys)
                Select Case key
                    Case Keys.Escape, Keys.Down, Keys.Up, Keys.Left, Keys.Right, Keys.Tab, Keys.Prior, Keys.Next
                        If (mSheet.ExitOnArrows AndAlso Keys.Left <= key AndAlso key <= Keys.Down) OrElse
                            Not CType(EditingControl, IDataGridViewEditingControl).EditingControlWantsInputKey(key, False) Then
                            Return ProcessDataGridViewKey(New KeyEventArgs(key))
                        End If
                End Select
                Return mSheet.ProcessKeyPreview(m)
            End Function
        End Class

#End Region

    End Class

End Namespace
