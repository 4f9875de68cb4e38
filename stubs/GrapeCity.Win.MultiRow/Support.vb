' GcMultiRow グリッドの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain working stand-in for the GrapeCity MultiRow grid, written for this project (no vendor code).
' セル位置・イベント引数・アクション・ショートカットキー・編集コントロール。

Namespace GrapeCity.Win.MultiRow

#Region "CellPosition / イベント引数"
    ''' <summary>行番号とセル名の組</summary>
    Public Structure CellPosition
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property CellName As String

        Public Sub New(ByVal rowIndex As Integer, ByVal cellName As String)
            Me.RowIndex = rowIndex
            Me.CellName = If(cellName, "")
        End Sub

        Public Shared ReadOnly Property Empty As CellPosition
            Get
                Return New CellPosition(-1, "")
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return "(" & RowIndex & ", " & CellName & ")"
        End Function
    End Structure

    Public Class CellEventArgs
        Inherits EventArgs

        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property CellIndex As Integer
        Public ReadOnly Property CellName As String

        Public Sub New(ByVal rowIndex As Integer, ByVal cellIndex As Integer, ByVal cellName As String)
            Me.RowIndex = rowIndex
            Me.CellIndex = cellIndex
            Me.CellName = cellName
        End Sub
    End Class

    ''' <summary>編集セルを離れる前の検証。FormattedValue は入力中の文字列、Cancel=True でセルに留まる</summary>
    Public Class CellValidatingEventArgs
        Inherits CellEventArgs

        Public ReadOnly Property FormattedValue As Object
        Public Property Cancel As Boolean

        Public Sub New(ByVal rowIndex As Integer, ByVal cellIndex As Integer, ByVal cellName As String, ByVal formattedValue As Object)
            MyBase.New(rowIndex, cellIndex, cellName)
            Me.FormattedValue = formattedValue
        End Sub
    End Class

    Public Class EditingControlShowingEventArgs
        Inherits EventArgs

        Public ReadOnly Property Control As Control
        Public ReadOnly Property CellStyle As CellStyle

        Public Sub New(ByVal control As Control, ByVal cellStyle As CellStyle)
            Me.Control = control
            Me.CellStyle = cellStyle
        End Sub
    End Class
#End Region

#Region "アクション / ショートカットキー"
    ''' <summary>グリッドに対する操作（キーに割り当て可能）</summary>
    Public MustInherit Class GridAction
        Public MustOverride Sub Execute(ByVal target As GcMultiRow)

        Public Overridable Function CanExecute(ByVal target As GcMultiRow) As Boolean
            Return target IsNot Nothing AndAlso target.Enabled
        End Function
    End Class

    ''' <summary>セル移動の操作</summary>
    Public NotInheritable Class SelectionActions
        Private Sub New()
        End Sub

        Friend Enum MoveKind
            NextCell
            PreviousCell
            NextRow
            PreviousRow
        End Enum

        Private Class MoveAction
            Inherits GridAction
            Private menmKind As MoveKind
            Public Sub New(ByVal enmKind As MoveKind)
                menmKind = enmKind
            End Sub
            Public Overrides Sub Execute(ByVal target As GcMultiRow)
                If CanExecute(target) Then target.MoveCurrentCell(menmKind)
            End Sub
        End Class

        Public Shared ReadOnly MoveToNextCell As GridAction = New MoveAction(MoveKind.NextCell)
        Public Shared ReadOnly MoveToPreviousCell As GridAction = New MoveAction(MoveKind.PreviousCell)
        Public Shared ReadOnly MoveToNextRow As GridAction = New MoveAction(MoveKind.NextRow)
        Public Shared ReadOnly MoveToPreviousRow As GridAction = New MoveAction(MoveKind.PreviousRow)
    End Class

    ''' <summary>キー → アクションの対応表。既定で Tab/矢印キーを登録済み</summary>
    Public Class ShortcutKeyManager
        Private mdicMap As New Dictionary(Of Keys, GridAction)

        Public Sub New()
            Register(SelectionActions.MoveToNextCell, Keys.Tab)
            Register(SelectionActions.MoveToPreviousCell, Keys.Tab Or Keys.Shift)
            Register(SelectionActions.MoveToNextCell, Keys.Right)
            Register(SelectionActions.MoveToPreviousCell, Keys.Left)
            Register(SelectionActions.MoveToNextRow, Keys.Down)
            Register(SelectionActions.MoveToPreviousRow, Keys.Up)
        End Sub

        Public Sub Register(ByVal action As GridAction, ByVal keys As Keys)
            mdicMap(keys) = action
        End Sub

        Friend Function Find(ByVal keys As Keys) As GridAction
            Dim objAction As GridAction = Nothing
            mdicMap.TryGetValue(keys, objAction)
            Return objAction
        End Function
    End Class
#End Region

#Region "NumericUpDownEditingControl"
    ''' <summary>
    ''' 数値セルの編集コントロール。入力文字列はそのまま保持し（自動補正しない）、
    ''' 検証・確定はグリッド側で行う。
    ''' </summary>
    Public Class NumericUpDownEditingControl
        Inherits NumericUpDown

        Private mobjInner As TextBox                    ' 内部のテキストボックス
        Private mintSilent As Integer                   ' >0 の間は変更を「編集」とみなさない
        Private mlngLastDblTick As Long = -1000000000L
        Friend mblnDirty As Boolean

        Public Sub New()
            ' WinForms NumericUpDown normally steps its value on the Up and Down keys. Turning
            ' that off leaves those keys to the grid, where ShortcutKeyManager maps them to row
            ' moves. An Increment of 0 makes the spin buttons add or subtract nothing.
            Me.InterceptArrowKeys = False
            Me.Increment = 0D
            For Each objChild As Control In Me.Controls
                If TypeOf objChild Is TextBox Then mobjInner = DirectCast(objChild, TextBox)
            Next
            If mobjInner IsNot Nothing Then
                AddHandler mobjInner.TextChanged, AddressOf Inner_TextChanged
                AddHandler mobjInner.MouseDoubleClick, AddressOf Inner_DoubleClick
            End If
        End Sub

        ''' <summary>値（設定すると表示文字列もその値になり、編集済みになる）</summary>
        Public Shadows Property Value As Decimal
            Get
                ' Unlike the base NumericUpDown.Value, which returns a stored decimal, this getter
                ' parses whatever text is currently shown.
                Return NumericUpDownCell.ToDecimal(Me.Text)
            End Get
            Set(ByVal value As Decimal)
                Me.Text = value.ToString("F" & Me.DecimalPlaces.ToString(), CultureInfo.InvariantCulture)
                mblnDirty = True
            End Set
        End Property

        ''' <summary>文字列の自動解釈・補正はしない（CellValidating で生の文字列を渡すため）</summary>
        Protected Overrides Sub ValidateEditText()
        End Sub

        Protected Overrides Sub UpdateEditText()
            ' The base NumericUpDown rewrites the shown text from its Value here. This override
            ' lets that happen only while mintSilent is above zero, which is inside Setup. Text
            ' the user types is therefore left exactly as typed.
            If mintSilent > 0 Then MyBase.UpdateEditText()
        End Sub

        ''' <summary>グリッドから編集開始時の設定をする（編集済みフラグは立てない）</summary>
        Friend Sub Setup(ByVal objCell As NumericUpDownCell)
            mintSilent += 1
            Try
                Me.DecimalPlaces = Math.Max(0, objCell.DecimalPlaces)
                Me.ThousandsSeparator = False
                Me.Minimum = Decimal.MinValue
                Me.Maximum = Decimal.MaxValue
                Me.Minimum = objCell.Minimum
                Me.Maximum = objCell.Maximum
                Me.Text = objCell.FormatNumber(NumericUpDownCell.ToDecimal(objCell.Value), False)
                ' 編集中にスピンボタンを出さない設定なら隠す
                For Each objChild As Control In Me.Controls
                    If objChild IsNot mobjInner Then objChild.Visible = objCell.ShowSpinButtonInEditState
                Next
            Finally
                mintSilent -= 1
            End Try
            mblnDirty = False
        End Sub

        ''' <summary>全選択（入力で置き換わるように）</summary>
        Friend Sub SelectAllText()
            If mobjInner IsNot Nothing Then mobjInner.SelectAll() Else Me.Select(0, Me.Text.Length)
        End Sub

        Private Sub Inner_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mintSilent = 0 Then mblnDirty = True
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If mintSilent = 0 AndAlso mobjInner Is Nothing Then mblnDirty = True
            MyBase.OnTextChanged(e)
        End Sub

        ' 内部テキストボックスのダブルクリックを本体の DoubleClick として通知（二重通知は防ぐ）
        Private Sub Inner_DoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim lngNow As Long = Environment.TickCount
            If Math.Abs(lngNow - mlngLastDblTick) > 50 Then Me.OnDoubleClick(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            mlngLastDblTick = Environment.TickCount
            MyBase.OnDoubleClick(e)
        End Sub
    End Class
#End Region

End Namespace
