' GcMultiRow グリッドの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain working stand-in for the GrapeCity MultiRow grid, written for this project (no vendor code).
' グリッド本体：描画・現在セル・キー/マウス移動・数値セルの編集と検証。

Namespace GrapeCity.Win.MultiRow

    ''' <summary>
    ''' テンプレートの Row を1行として RowCount 行を並べるグリッド。
    ''' ContainerControl なので、編集コントロールにフォーカスがある間も Form.ActiveControl はこのグリッドになる。
    ''' </summary>
    Public Class GcMultiRow
        Inherits ContainerControl
        Implements ISupportInitialize

#Region "フィールド"
        Private mobjTemplate As Template
        Private mlstRows As New List(Of Row)
        Private mlstNavOrder As New List(Of Integer)        ' Tab/Enter の移動順（テンプレートのセル番号）
        Private mintCurRow As Integer = -1
        Private mintCurCell As Integer = -1
        Private mintTopRow As Integer                       ' 表示先頭行
        Private mobjEditor As NumericUpDownEditingControl
        Private mobjVScroll As VScrollBar
        Private mblnReadOnly As Boolean
        Private mblnEditing As Boolean                      ' 編集コントロール表示中
        Private mblnEndEditCalled As Boolean                ' 検証中に EndEdit() が呼ばれた
        Private mblnValidating As Boolean
        Private mblnInCellEnter As Boolean
        Private mblnEnterPending As Boolean
        Private mintSuppressFocus As Integer                ' >0 の間 OnGotFocus の自動処理をしない
        Private mblnLeaving As Boolean                      ' グリッド外へフォーカス移動中
        Private menmScrollBars As ScrollBars = ScrollBars.Both
#End Region

#Region "イベント"
        Public Event CellEnter As EventHandler(Of CellEventArgs)
        Public Event CellValidating As EventHandler(Of CellValidatingEventArgs)
        Public Event CellContentClick As EventHandler(Of CellEventArgs)
        Public Event EditingControlShowing As EventHandler(Of EditingControlShowingEventArgs)
#End Region

#Region "初期化"
        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                     Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Rows = New RowCollection(mlstRows)
            mobjVScroll = New VScrollBar()
            mobjVScroll.Dock = DockStyle.Right
            mobjVScroll.Visible = False
            mobjVScroll.TabStop = False
            AddHandler mobjVScroll.ValueChanged, AddressOf VScroll_ValueChanged
            Controls.Add(mobjVScroll)
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            UpdateScrollBar()
        End Sub
#End Region

#Region "プロパティ（設定値のみのもの）"
        ''' <summary>
        ''' No new-row line is ever added, and no user delete, resize or zoom takes place in this
        ''' stub, whereas MultiRow acts on these flags.
        ''' </summary>
        Public Property AllowUserToAddRows As Boolean = True
        Public Property AllowUserToDeleteRows As Boolean = True
        Public Property AllowUserToResize As Boolean = True
        Public Property AllowUserToZoom As Boolean = True
        ''' <summary>
        ''' EditMode is never read here: the editor opens as soon as a numeric cell becomes current,
        ''' whereas MultiRow with EditOnKeystrokeOrF2 waits for a keystroke or F2.
        ''' </summary>
        Public Property EditMode As EditMode = EditMode.EditOnKeystrokeOrF2

        Public ReadOnly Property AlternatingRowsDefaultCellStyle As New CellStyle()
        Public ReadOnly Property ShortcutKeyManager As New ShortcutKeyManager()

        Public Property ScrollBars As ScrollBars
            Get
                Return menmScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                menmScrollBars = value
                UpdateScrollBar()
            End Set
        End Property
#End Region

#Region "プロパティ（テンプレート・行）"
        Public Property Template As Template
            Get
                Return mobjTemplate
            End Get
            Set(ByVal value As Template)
                ClearCurrentCell()
                mobjTemplate = value
                mlstNavOrder.Clear()
                If value IsNot Nothing Then
                    ' Selectable かつ TabStop のセルを TabIndex 順に（同じなら定義順）
                    Dim lstCells As List(Of Cell) = value.Row.Cells.ToList()
                    mlstNavOrder.AddRange(Enumerable.Range(0, lstCells.Count) _
                        .Where(Function(i) lstCells(i).IsNavigationTarget) _
                        .OrderBy(Function(i) lstCells(i).TabIndex).ThenBy(Function(i) i))
                End If
                Dim intCount As Integer = mlstRows.Count
                mlstRows.Clear()
                For intI As Integer = 0 To intCount - 1
                    mlstRows.Add(CreateRow(intI))
                Next
                mintTopRow = 0
                UpdateScrollBar()
                Invalidate()
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return mlstRows.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException("value")
                If value < mlstRows.Count Then
                    If mintCurRow >= value Then ClearCurrentCell()
                    mlstRows.RemoveRange(value, mlstRows.Count - value)
                Else
                    For intI As Integer = mlstRows.Count To value - 1
                        mlstRows.Add(CreateRow(intI))
                    Next
                End If
                UpdateScrollBar()
                Invalidate()
                ' フォーカスがあるのに現在セルが無ければ先頭セルへ
                If mintCurRow < 0 AndAlso value > 0 AndAlso Focused AndAlso mlstNavOrder.Count > 0 Then SetCurrentCell(0, mlstNavOrder(0))
            End Set
        End Property

        Public ReadOnly Property Rows As RowCollection

        ''' <summary>行 rowIndex のセル（名前指定）。無い名前は ArgumentException</summary>
        Default Public ReadOnly Property Item(ByVal rowIndex As Integer, ByVal cellName As String) As Cell
            Get
                Return GetRow(rowIndex).Cells(cellName)
            End Get
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return mblnReadOnly
            End Get
            Set(ByVal value As Boolean)
                mblnReadOnly = value
                If value Then HideEditor() Else BeginEdit()
                Invalidate()
            End Set
        End Property
#End Region

#Region "プロパティ（現在セル）"
        Public ReadOnly Property CurrentCell As Cell
            Get
                If mintCurRow < 0 Then Return Nothing
                Return mlstRows(mintCurRow).Cells(mintCurCell)
            End Get
        End Property

        Public ReadOnly Property CurrentRow As Row
            Get
                If mintCurRow < 0 Then Return Nothing
                Return mlstRows(mintCurRow)
            End Get
        End Property

        ''' <summary>現在セル位置。テンプレートに無いセル名は ArgumentException</summary>
        Public Property CurrentCellPosition As CellPosition
            Get
                If mintCurRow < 0 Then Return CellPosition.Empty
                Return New CellPosition(mintCurRow, CurrentCell.Name)
            End Get
            Set(ByVal value As CellPosition)
                If value.RowIndex < 0 Then
                    If ValidateAndEndEdit() Then ClearCurrentCell()
                    Return
                End If
                If mobjTemplate Is Nothing Then Throw New InvalidOperationException("Template is not set.")
                Dim intCell As Integer = mobjTemplate.Row.Cells.IndexOf(value.CellName)
                If intCell < 0 Then Throw New ArgumentException("Cell '" & value.CellName & "' does not exist in the template.", "value")
                If value.RowIndex >= mlstRows.Count Then Throw New ArgumentOutOfRangeException("value", "Row index out of range.")
                If Not mobjTemplate.Row.Cells(intCell).CanBeCurrent Then Return
                SetCurrentCell(value.RowIndex, intCell)
            End Set
        End Property
#End Region

#Region "公開メソッド"
        ''' <summary>編集中の文字列をセル値に確定して編集を終える</summary>
        Public Function EndEdit() As Boolean
            If mblnEditing Then
                If mobjEditor.mblnDirty Then CommitEditor()
                mblnEndEditCalled = True
                HideEditor()
            End If
            Return True
        End Function
#End Region

#Region "行・セルの内部処理"
        Private Function GetRow(ByVal intRow As Integer) As Row
            If intRow < 0 OrElse intRow >= mlstRows.Count Then Throw New ArgumentOutOfRangeException("rowIndex")
            Return mlstRows(intRow)
        End Function

        ''' <summary>テンプレートのセルを複製して1行作る（値はテンプレートの値）</summary>
        Private Function CreateRow(ByVal intIndex As Integer) As Row
            Dim objRow As New Row()
            objRow.mintIndex = intIndex
            If mobjTemplate Is Nothing Then Return objRow
            objRow.Height = mobjTemplate.Row.Height
            objRow.Width = mobjTemplate.Row.Width
            If mobjTemplate.Row.Border IsNot Nothing Then objRow.Border = mobjTemplate.Row.Border.Clone()
            For intJ As Integer = 0 To mobjTemplate.Row.Cells.Count - 1
                Dim objCell As Cell = DirectCast(mobjTemplate.Row.Cells(intJ).Clone(), Cell)
                objCell.mobjGrid = Me
                objCell.mintRowIndex = intIndex
                objCell.mintCellIndex = intJ
                objRow.Cells.Add(objCell)
            Next
            Return objRow
        End Function

        ''' <summary>セル値がコードから変わった：再描画し、編集中（未入力）ならエディタにも反映</summary>
        Friend Sub NotifyCellValueChanged(ByVal objCell As Cell)
            If mblnEditing AndAlso objCell.mintRowIndex = mintCurRow AndAlso objCell.mintCellIndex = mintCurCell _
               AndAlso Not mobjEditor.mblnDirty AndAlso TypeOf objCell Is NumericUpDownCell Then
                mobjEditor.Setup(DirectCast(objCell, NumericUpDownCell))
                If DirectCast(objCell, NumericUpDownCell).HighlightText Then mobjEditor.SelectAllText()
            End If
            Invalidate()
        End Sub

        Private Sub ClearCurrentCell()
            HideEditor()
            mintCurRow = -1
            mintCurCell = -1
            Invalidate()
        End Sub
#End Region

#Region "現在セルの移動"
        ''' <summary>現在セルを変える。編集済みなら検証し、Cancel なら False</summary>
        Private Function SetCurrentCell(ByVal intRow As Integer, ByVal intCell As Integer) As Boolean
            If intRow = mintCurRow AndAlso intCell = mintCurCell Then
                BeginEdit()
                Return True
            End If
            If Not ValidateAndEndEdit() Then Return False
            If intRow >= mlstRows.Count Then Return False        ' 検証中に行が減った
            mintCurRow = intRow
            mintCurCell = intCell
            EnsureRowVisible(intRow)
            Invalidate()
            RaiseCellEnter()
            If Not mblnInCellEnter Then BeginEdit()               ' CellEnter 内からの移動は外側で編集開始
            Return True
        End Function

        ''' <summary>CellEnter を発生（ハンドラ内で移動されたら、戻ってから新しいセルで再度発生）</summary>
        Private Sub RaiseCellEnter()
            If mblnInCellEnter Then
                mblnEnterPending = True
                Return
            End If
            mblnInCellEnter = True
            Try
                Dim intGuard As Integer = 0
                Do
                    mblnEnterPending = False
                    If mintCurRow < 0 Then Exit Do
                    RaiseEvent CellEnter(Me, New CellEventArgs(mintCurRow, mintCurCell, CurrentCell.Name))
                    intGuard += 1
                Loop While mblnEnterPending AndAlso intGuard < 50
            Finally
                mblnInCellEnter = False
            End Try
        End Sub

        ''' <summary>SelectionActions から呼ばれるセル移動</summary>
        Friend Sub MoveCurrentCell(ByVal enmKind As SelectionActions.MoveKind)
            If mlstRows.Count = 0 OrElse mlstNavOrder.Count = 0 Then Return
            If mintCurRow < 0 Then
                SetCurrentCell(0, mlstNavOrder(0))
                Return
            End If
            Dim intRow As Integer = mintCurRow
            Dim intCell As Integer = mintCurCell
            Dim intTab As Integer = mobjTemplate.Row.Cells(mintCurCell).TabIndex
            Dim intPos As Integer = mlstNavOrder.IndexOf(mintCurCell)
            Select Case enmKind
                Case SelectionActions.MoveKind.NextCell
                    Dim intNext As Integer = If(intPos >= 0, intPos + 1, mlstNavOrder.FindIndex(Function(i) mobjTemplate.Row.Cells(i).TabIndex > intTab))
                    If intNext >= 0 AndAlso intNext < mlstNavOrder.Count Then
                        intCell = mlstNavOrder(intNext)
                    ElseIf intRow + 1 < mlstRows.Count Then
                        intRow += 1 : intCell = mlstNavOrder(0)
                    Else
                        ' 最終セル：移動はしないが、入力は検証して確定する
                        If ValidateAndEndEdit() Then BeginEdit()
                        Return
                    End If
                Case SelectionActions.MoveKind.PreviousCell
                    Dim intPrev As Integer = If(intPos >= 0, intPos - 1, mlstNavOrder.FindLastIndex(Function(i) mobjTemplate.Row.Cells(i).TabIndex < intTab))
                    If intPrev >= 0 Then
                        intCell = mlstNavOrder(intPrev)
                    ElseIf intRow > 0 Then
                        intRow -= 1 : intCell = mlstNavOrder(mlstNavOrder.Count - 1)
                    Else
                        Return
                    End If
                Case SelectionActions.MoveKind.NextRow
                    If intRow + 1 >= mlstRows.Count Then Return
                    intRow += 1
                Case SelectionActions.MoveKind.PreviousRow
                    If intRow <= 0 Then Return
                    intRow -= 1
            End Select
            SetCurrentCell(intRow, intCell)
        End Sub
#End Region

#Region "編集"
        ''' <summary>現在セルが数値セルなら編集コントロールを表示する</summary>
        Private Sub BeginEdit()
            If mblnEditing OrElse mintCurRow < 0 OrElse mblnReadOnly OrElse Not Enabled OrElse Not HasLogicalFocus Then Return
            ' Only NumericUpDownCell gets an editing control in this stub, unlike MultiRow, where
            ' each editable cell type has its own editing control.
            Dim objCell As NumericUpDownCell = TryCast(CurrentCell, NumericUpDownCell)
            If objCell Is Nothing OrElse objCell.ReadOnly OrElse Not objCell.CanBeCurrent Then Return
            If mobjEditor Is Nothing Then
                mobjEditor = New NumericUpDownEditingControl()
                mobjEditor.Visible = False
                mobjEditor.BorderStyle = BorderStyle.None
                Controls.Add(mobjEditor)
            End If
            mobjEditor.Setup(objCell)
            Dim objStyle As CellStyle = objCell.Style
            mobjEditor.Font = If(objStyle.Font, Me.Font)
            mobjEditor.ForeColor = If(objStyle.ForeColor.IsEmpty, SystemColors.WindowText, objStyle.ForeColor)
            mobjEditor.BackColor = If(objStyle.BackColor.IsEmpty, SystemColors.Window, objStyle.BackColor)
            Select Case If(objStyle.TextAlign = MultiRowContentAlignment.NotSet, objCell.menmDefaultAlign, objStyle.TextAlign)
                Case MultiRowContentAlignment.TopLeft, MultiRowContentAlignment.MiddleLeft, MultiRowContentAlignment.BottomLeft
                    mobjEditor.TextAlign = HorizontalAlignment.Left
                Case MultiRowContentAlignment.TopCenter, MultiRowContentAlignment.MiddleCenter, MultiRowContentAlignment.BottomCenter
                    mobjEditor.TextAlign = HorizontalAlignment.Center
                Case Else
                    mobjEditor.TextAlign = HorizontalAlignment.Right
            End Select
            mblnEditing = True
            LayoutEditor()
            mobjEditor.Visible = True
            mobjEditor.BringToFront()
            mobjEditor.Focus()
            If objCell.HighlightText Then mobjEditor.SelectAllText()
            RaiseEvent EditingControlShowing(Me, New EditingControlShowingEventArgs(mobjEditor, objStyle))
        End Sub

        ''' <summary>編集コントロールを隠す（フォーカスはグリッド自身へ）</summary>
        Private Sub HideEditor()
            mblnEditing = False
            If mobjEditor Is Nothing OrElse Not mobjEditor.Visible Then Return
            If mobjEditor.ContainsFocus AndAlso Not mblnLeaving Then
                mintSuppressFocus += 1
                Try
                    Me.Focus()
                Finally
                    mintSuppressFocus -= 1
                End Try
            End If
            mobjEditor.Visible = False
            mobjEditor.mblnDirty = False
            Invalidate()
        End Sub

        ''' <summary>エディタの文字列を数値にしてセル値へ</summary>
        Private Sub CommitEditor()
            Dim objCell As NumericUpDownCell = DirectCast(CurrentCell, NumericUpDownCell)
            Dim decValue As Decimal = NumericUpDownCell.ToDecimal(mobjEditor.Text)
            decValue = Math.Min(Math.Max(decValue, objCell.Minimum), objCell.Maximum)
            mobjEditor.mblnDirty = False
            objCell.Value = decValue
        End Sub

        ''' <summary>
        ''' セルを離れる前の処理。編集済みなら CellValidating（FormattedValue = 入力文字列）を発生し、
        ''' Cancel なら False（編集継続）。そうでなければ確定して編集を終える。
        ''' </summary>
        Private Function ValidateAndEndEdit() As Boolean
            If mblnValidating Then Return False
            If Not mblnEditing Then Return True
            If mobjEditor.mblnDirty Then
                Dim objArgs As New CellValidatingEventArgs(mintCurRow, mintCurCell, CurrentCell.Name, mobjEditor.Text)
                mblnEndEditCalled = False
                mblnValidating = True
                Try
                    RaiseEvent CellValidating(Me, objArgs)
                Finally
                    mblnValidating = False
                End Try
                If objArgs.Cancel Then
                    If Not mblnEditing Then
                        BeginEdit()
                    ElseIf ContainsFocus Then
                        mobjEditor.Focus()
                    End If
                    Return False
                End If
                If mblnEditing AndAlso Not mblnEndEditCalled AndAlso mobjEditor.mblnDirty Then CommitEditor()
            End If
            HideEditor()
            Return True
        End Function
#End Region

#Region "レイアウト・スクロール"
        ''' <summary>フォーカスを持つ、またはダイアログ表示等でフォームが非アクティブだがフォームのアクティブコントロール</summary>
        Private ReadOnly Property HasLogicalFocus As Boolean
            Get
                If ContainsFocus Then Return True
                Dim objForm As Form = FindForm()
                Return objForm IsNot Nothing AndAlso Not objForm.ContainsFocus AndAlso objForm.ActiveControl Is Me
            End Get
        End Property

        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return If(mobjTemplate Is Nothing, 0, mobjTemplate.ColumnHeadersHeight)
            End Get
        End Property

        Private ReadOnly Property RowHeight As Integer
            Get
                Return If(mobjTemplate Is Nothing, 20, Math.Max(1, mobjTemplate.Row.Height))
            End Get
        End Property

        Private ReadOnly Property VisibleRowCount As Integer
            Get
                Return Math.Max(1, (ClientSize.Height - HeaderHeight) \ RowHeight)
            End Get
        End Property

        Private Function GetCellRect(ByVal intRow As Integer, ByVal intCell As Integer) As Rectangle
            Dim objCell As Cell = mobjTemplate.Row.Cells(intCell)
            Return New Rectangle(objCell.Location.X, HeaderHeight + (intRow - mintTopRow) * RowHeight + objCell.Location.Y,
                                 objCell.Size.Width, objCell.Size.Height)
        End Function

        Private Sub EnsureRowVisible(ByVal intRow As Integer)
            Dim intTop As Integer = mintTopRow
            If intRow < intTop Then intTop = intRow
            If intRow >= intTop + VisibleRowCount Then intTop = intRow - VisibleRowCount + 1
            SetTopRow(intTop)
        End Sub

        Private Sub SetTopRow(ByVal intTop As Integer)
            intTop = Math.Max(0, Math.Min(intTop, mlstRows.Count - VisibleRowCount))
            If intTop = mintTopRow Then Return
            mintTopRow = intTop
            UpdateScrollBar()
            LayoutEditor()
            Invalidate()
        End Sub

        Private Sub UpdateScrollBar()
            If mobjVScroll Is Nothing Then Return
            ' Only a vertical bar exists, so the horizontal flag of ScrollBars has no effect here,
            ' while MultiRow adds a horizontal bar when rows are wider than the grid.
            Dim blnNeed As Boolean = (menmScrollBars And ScrollBars.Vertical) = ScrollBars.Vertical AndAlso mlstRows.Count > VisibleRowCount
            If Not blnNeed Then mintTopRow = 0
            mintTopRow = Math.Max(0, Math.Min(mintTopRow, mlstRows.Count - VisibleRowCount))
            If blnNeed Then
                mobjVScroll.Minimum = 0
                mobjVScroll.Maximum = mlstRows.Count - 1
                mobjVScroll.LargeChange = VisibleRowCount
                mobjVScroll.SmallChange = 1
                mobjVScroll.Value = mintTopRow
            End If
            mobjVScroll.Visible = blnNeed
        End Sub

        Private Sub VScroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            SetTopRow(mobjVScroll.Value)
        End Sub

        Private Sub LayoutEditor()
            If Not mblnEditing OrElse mintCurRow < 0 Then Return
            Dim rc As Rectangle = GetCellRect(mintCurRow, mintCurCell)
            rc.Inflate(-1, -1)
            If rc.Top < HeaderHeight OrElse rc.Bottom > ClientSize.Height Then rc.Y = -1000     ' 表示外
            mobjEditor.Bounds = rc
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBar()
            LayoutEditor()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            SetTopRow(mintTopRow - Math.Sign(e.Delta) * 3)
        End Sub
#End Region

#Region "フォーカス・キー・マウス"
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
            If mintSuppressFocus > 0 Then Return
            If mblnEditing Then
                mobjEditor.Focus()
            ElseIf mintCurRow < 0 Then
                ' クリックでフォーカスを得た場合は OnMouseDown でセルを決める
                If (Control.MouseButtons And MouseButtons.Left) <> 0 AndAlso ClientRectangle.Contains(PointToClient(Control.MousePosition)) Then Return
                If mlstRows.Count > 0 AndAlso mlstNavOrder.Count > 0 Then SetCurrentCell(0, mlstNavOrder(0))
            Else
                BeginEdit()
            End If
        End Sub

        ''' <summary>グリッド外へフォーカスが移る：編集中なら検証して確定（Cancel なら戻す）</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)
            Invalidate()
            If mblnValidating OrElse Not mblnEditing Then Return
            Dim objForm As Form = FindForm()
            If objForm IsNot Nothing AndAlso Not objForm.ContainsFocus Then Return      ' 別フォーム（ダイアログ）へ移っただけ
            Dim blnOk As Boolean
            mblnLeaving = True
            Try
                blnOk = ValidateAndEndEdit()
            Finally
                mblnLeaving = False
            End Try
            If Not blnOk AndAlso IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() Me.Focus()))
        End Sub

        ''' <summary>False でグリッドの操作を一切受け付けない（編集中の入力は破棄）</summary>
        Public Shadows Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                If Not value Then HideEditor()
                MyBase.Enabled = value
            End Set
        End Property

        ' 親フォームがモーダルダイアログ表示で一時的に無効になっても編集は続ける（ここでは再描画のみ）
        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

        ''' <summary>登録済みショートカットキー（Enter/Tab/矢印など）をエディタ表示中も処理する</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If Enabled AndAlso ContainsFocus AndAlso mlstRows.Count > 0 Then
                Dim objAction As GridAction = ShortcutKeyManager.Find(keyData)
                If objAction IsNot Nothing Then
                    objAction.Execute(Me)
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Not Enabled OrElse e.Button <> MouseButtons.Left Then Return
            Dim intRow As Integer, intCell As Integer
            HitTest(e.Location, intRow, intCell)
            mintSuppressFocus += 1
            Try
                If Not ContainsFocus Then Me.Focus()
            Finally
                mintSuppressFocus -= 1
            End Try
            If intRow < 0 OrElse Not mlstRows(intRow).Cells(intCell).CanBeCurrent Then
                If mintCurRow < 0 AndAlso mlstRows.Count > 0 AndAlso mlstNavOrder.Count > 0 Then SetCurrentCell(0, mlstNavOrder(0)) Else BeginEdit()
                Return
            End If
            Dim objCell As Cell = mlstRows(intRow).Cells(intCell)
            ' Here CellContentClick is raised on mouse-down anywhere in the check box cell, unlike
            ' MultiRow, which raises it when the cell's content itself is clicked.
            If SetCurrentCell(intRow, intCell) AndAlso TypeOf objCell Is CheckBoxCell AndAlso Not mblnReadOnly AndAlso Not objCell.ReadOnly Then
                RaiseEvent CellContentClick(Me, New CellEventArgs(intRow, intCell, objCell.Name))
            End If
        End Sub

        ''' <summary>座標 → 行番号・セル番号（無ければ -1）</summary>
        Private Sub HitTest(ByVal pt As Point, ByRef intRow As Integer, ByRef intCell As Integer)
            intRow = -1 : intCell = -1
            ' Clicks in the header area hit no cell, so ColumnHeaderCell SelectionMode and
            ' ResizeMode do nothing in this stub; in MultiRow a header click can select cells and
            ' header edges can be dragged to resize.
            If mobjTemplate Is Nothing OrElse pt.Y < HeaderHeight Then Return
            Dim intR As Integer = mintTopRow + (pt.Y - HeaderHeight) \ RowHeight
            If intR >= mlstRows.Count Then Return
            Dim ptIn As New Point(pt.X, (pt.Y - HeaderHeight) Mod RowHeight)
            For intJ As Integer = 0 To mobjTemplate.Row.Cells.Count - 1
                If New Rectangle(mobjTemplate.Row.Cells(intJ).Location, mobjTemplate.Row.Cells(intJ).Size).Contains(ptIn) Then
                    intRow = intR : intCell = intJ
                    Return
                End If
            Next
        End Sub
#End Region

#Region "描画"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            If mobjTemplate Is Nothing Then Return
            ' 列ヘッダ
            Dim intY As Integer = 0
            For Each objSection As ColumnHeaderSection In mobjTemplate.ColumnHeaders
                For Each objCell As Cell In objSection.Cells
                    DrawCell(g, objCell, New Rectangle(objCell.Location.X, intY + objCell.Location.Y, objCell.Size.Width, objCell.Size.Height), -1, False)
                Next
                intY += objSection.Height
            Next
            ' 明細行
            g.SetClip(New Rectangle(0, HeaderHeight, ClientSize.Width, Math.Max(0, ClientSize.Height - HeaderHeight)))
            For intR As Integer = mintTopRow To mlstRows.Count - 1
                Dim intRowY As Integer = HeaderHeight + (intR - mintTopRow) * RowHeight
                If intRowY > ClientSize.Height Then Exit For
                Dim objRow As Row = mlstRows(intR)
                g.FillRectangle(SystemBrushes.Window, 0, intRowY, objRow.Width, objRow.Height)
                For intJ As Integer = 0 To objRow.Cells.Count - 1
                    Dim objCell As Cell = objRow.Cells(intJ)
                    Dim rc As New Rectangle(objCell.Location.X, intRowY + objCell.Location.Y, objCell.Size.Width, objCell.Size.Height)
                    DrawCell(g, objCell, rc, intR, intR = mintCurRow AndAlso intJ = mintCurCell)
                Next
                If objRow.Border IsNot Nothing Then objRow.Border.Draw(g, New Rectangle(0, intRowY, objRow.Width, objRow.Height))
            Next
            g.ResetClip()
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal objCell As Cell, ByVal rc As Rectangle, ByVal intRow As Integer, ByVal blnCurrent As Boolean)
            If rc.Width <= 0 OrElse rc.Height <= 0 Then Return
            Dim objStyle As CellStyle = objCell.Style
            Dim blnDisabled As Boolean = Not Enabled
            Dim colBack As Color = If(blnDisabled AndAlso Not objStyle.DisabledBackColor.IsEmpty, objStyle.DisabledBackColor, objStyle.BackColor)
            If colBack.IsEmpty Then colBack = If(TypeOf objCell Is ColumnHeaderCell, SystemColors.Control, SystemColors.Window)
            Dim colFore As Color = If(blnDisabled AndAlso Not objStyle.DisabledForeColor.IsEmpty, objStyle.DisabledForeColor, objStyle.ForeColor)
            If colFore.IsEmpty Then colFore = SystemColors.WindowText

            ' 背景（交互行はグラデーション色。セル側で GradientStyle を指定していればセルの BackColor）
            Dim arrGrad As Color() = AlternatingRowsDefaultCellStyle.GradientColors
            ' Only GradientColors and GradientStyle of AlternatingRowsDefaultCellStyle are used in
            ' this stub, and its BackColor, ForeColor and Font are ignored, whereas MultiRow
            ' applies that style to alternate rows.
            If intRow >= 0 AndAlso intRow Mod 2 = 1 AndAlso objStyle.GradientStyle = GradientStyle.None _
               AndAlso arrGrad IsNot Nothing AndAlso arrGrad.Length > 0 AndAlso Not TypeOf objCell Is RowHeaderCell Then
                Dim sngAngle As Single = If(AlternatingRowsDefaultCellStyle.GradientStyle = GradientStyle.Horizontal, 0.0F,
                                         If(AlternatingRowsDefaultCellStyle.GradientStyle = GradientStyle.ForwardDiagonal, 45.0F, 90.0F))
                Using objBrush As New Drawing2D.LinearGradientBrush(rc, arrGrad(0), arrGrad(arrGrad.Length - 1), sngAngle)
                    g.FillRectangle(objBrush, rc)
                End Using
            Else
                Using objBrush As New SolidBrush(colBack)
                    g.FillRectangle(objBrush, rc)
                End Using
            End If
            If blnCurrent Then
                Using objBrush As New SolidBrush(Color.FromArgb(60, SystemColors.Highlight))
                    g.FillRectangle(objBrush, rc)
                End Using
            End If

            ' 内容
            Dim chk As CheckBoxCell = TryCast(objCell, CheckBoxCell)
            If chk IsNot Nothing Then
                ' The box is always drawn centred, and CheckAlign and Text are never read in this
                ' stub, unlike MultiRow, which places the box by CheckAlign and draws Text beside
                ' it.
                Dim rcBox As New Rectangle(rc.X + (rc.Width - 13) \ 2, rc.Y + (rc.Height - 13) \ 2, 13, 13)
                Dim enmState As ButtonState = If(chk.IsChecked, ButtonState.Checked, ButtonState.Normal) Or If(blnDisabled, ButtonState.Inactive, ButtonState.Normal)
                ControlPaint.DrawCheckBox(g, rcBox, enmState Or ButtonState.Flat)
            Else
                Dim strText As String = objCell.GetDisplayText()
                If strText <> "" Then
                    Dim rcText As New RectangleF(rc.X + 2, rc.Y + 1, rc.Width - 4, rc.Height - 2)
                    Using objFmt As StringFormat = objStyle.CreateStringFormat(objCell.menmDefaultAlign), objBrush As New SolidBrush(colFore)
                        g.DrawString(strText, If(objStyle.Font, Me.Font), objBrush, rcText, objFmt)
                    End Using
                End If
            End If

            ' 罫線・現在セル枠
            If objStyle.Border IsNot Nothing Then
                objStyle.Border.Draw(g, rc)
            ElseIf TypeOf objCell Is ColumnHeaderCell OrElse TypeOf objCell Is RowHeaderCell Then
                ControlPaint.DrawBorder(g, rc, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            ' The current cell gets only this frame and the tint above;
            ' RowHeaderCell.ShowIndicator is never read, so unlike MultiRow no current-row mark
            ' appears in the row header.
            If blnCurrent Then
                Using objPen As New Pen(If(ContainsFocus, SystemColors.Highlight, SystemColors.ControlDark), 2)
                    g.DrawRectangle(objPen, rc.X + 1, rc.Y + 1, rc.Width - 2, rc.Height - 2)
                End Using
            End If
        End Sub
#End Region

    End Class

End Namespace
