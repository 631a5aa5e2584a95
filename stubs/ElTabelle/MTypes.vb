' GrapeCity ElTabelle の列挙・位置・セル・見出し・イベント引数の代替 (frmSK0550 が使うものだけ)。
Imports System.ComponentModel

Namespace GrapeCity.Win.ElTabelle

    Public Enum EditType
        InsertOnly      ' 入力可
        OverwriteOnly   ' 入力不可
    End Enum

    Public Enum DirectionMode
        None
    End Enum

    Public Enum MKeyAction
        NextRowMCell2   ' 行内の次の入力列、行末なら次行の最初の入力列
        LastMCell       ' 最終行の最終列
        PriorRowMCell   ' 前の行の同じ列
    End Enum

    Public Enum CellNotifyEvents
        KeyDown
        DoubleClick
    End Enum

    Public Class MPosition
        Public ReadOnly Property MRow As Integer
        Public ReadOnly Property Column As Integer

        ' intRow は1レコード内の行 (この代替では常に1行)。
        Public Sub New(intMRow As Integer, intColumn As Integer, intRow As Integer)
            MRow = intMRow
            Column = intColumn
        End Sub
    End Class

    ' セル: 数値列は Decimal、文字列は String、チェック列は 1/0 (Integer)。
    Public Class MCell
        Friend Const C_FORMAT As String = "0.####"
        Private ReadOnly mCell As DataGridViewCell
        Private ReadOnly mchrKind As Char

        Friend Sub New(cell As DataGridViewCell, chrKind As Char)
            mCell = cell
            mchrKind = chrKind
        End Sub

        Friend Shared Function ToNumber(value As Object) As Decimal
            If IsNumeric(value) Then Return CDec(value)
            Return 0D
        End Function

        Public Property Value As Object
            Get
                If mchrKind = "C"c Then Return If(CBool(mCell.Value), 1, 0)
                Return mCell.Value
            End Get
            Set(value As Object)
                Select Case mchrKind
                    Case "N"c : mCell.Value = ToNumber(value)
                    Case "C"c : mCell.Value = CBool(value)
                    Case Else : mCell.Value = Convert.ToString(value)
                End Select
                ' 編集中のセルは編集欄も合わせる
                If mCell.IsInEditMode Then mCell.DataGridView.EditingControl.Text = Text
            End Set
        End Property

        Public Property Text As String
            Get
                If mchrKind = "N"c Then Return CDec(mCell.Value).ToString(C_FORMAT)
                Return CStr(Value)
            End Get
            Set(value As String)
                Me.Value = value
            End Set
        End Property
    End Class

    ' 数値列のセル: 数値にならない入力は 0。
    Friend Class MNumberCell
        Inherits DataGridViewTextBoxCell

        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle,
                                                      formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
            Return MCell.ToNumber(formattedValue)
        End Function
    End Class

    Public Class MRowHeader
        Private ReadOnly mCell As DataGridViewRowHeaderCell

        Friend Sub New(cell As DataGridViewRowHeaderCell)
            mCell = cell
        End Sub

        Public Property Caption As String
            Get
                Return CStr(mCell.Value)
            End Get
            Set(value As String)
                mCell.Value = value
            End Set
        End Property
    End Class

    Public Class MRowHeaders
        Private ReadOnly mdgv As DataGridView

        Friend Sub New(dgv As DataGridView)
            mdgv = dgv
        End Sub

        Public Property MaxMHeaders As Integer

        Public Property AllowResize As DirectionMode
            Get
                ' The getter gives None whatever was assigned, and the setter only switches row
                ' resizing on the inner grid. A public property of the library reads back the mode
                ' that was set.
                Return DirectionMode.None
            End Get
            Set(value As DirectionMode)
                mdgv.AllowUserToResizeRows = value <> DirectionMode.None
            End Set
        End Property

        ' レコード intMRow の見出し (intRow, intColumn はレコード内の位置。この代替では 0, 0 だけ)。
        Default Public ReadOnly Property Item(intMRow As Integer, intRow As Integer, intColumn As Integer) As MRowHeader
            Get
                Return New MRowHeader(mdgv.Rows(intMRow).HeaderCell)
            End Get
        End Property
    End Class

    Public Class MColumnHeaders
        Private ReadOnly mdgv As DataGridView

        Friend Sub New(dgv As DataGridView)
            mdgv = dgv
        End Sub

        Public Property AllowResize As DirectionMode
            Get
                ' As with the row headers, the getter ignores the assigned mode and always gives
                ' None. The setter only switches column resizing on the inner grid.
                Return DirectionMode.None
            End Get
            Set(value As DirectionMode)
                mdgv.AllowUserToResizeColumns = value <> DirectionMode.None
            End Set
        End Property
    End Class

    Public Class MRowFooters
        Public Property MaxMFooters As Integer
    End Class

    ' キーに割り当てる動作。-1 は何もしない。
    Public Class ShortcutCollection
        Friend ReadOnly Actions As New Dictionary(Of Keys, Array)

        Public Sub Add(key As Keys, arrAction As Array)
            Actions(key) = arrAction
        End Sub
    End Class

    Public Class MEnterEditEventArgs
        Inherits EventArgs
    End Class

    Public Class MLeaveCellEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class MCellNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Property Name As CellNotifyEvents
        Public ReadOnly Property Position As MPosition

        Friend Sub New(enmName As CellNotifyEvents, pos As MPosition)
            Name = enmName
            Position = pos
        End Sub
    End Class

End Namespace
