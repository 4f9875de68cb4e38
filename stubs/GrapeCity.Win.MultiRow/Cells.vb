' GcMultiRow グリッドの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain working stand-in for the GrapeCity MultiRow grid, written for this project (no vendor code).
' セルの種類とセルのコレクション。

Namespace GrapeCity.Win.MultiRow

#Region "Cell"
    ''' <summary>セルの基底クラス。テンプレート上のセルを行ごとに Clone して値を持つ</summary>
    Public Class Cell
        Implements ICloneable

        Private mobjValue As Object
        Private mobjStyle As New CellStyle()
        Friend mobjGrid As GcMultiRow                       ' 行に属するセルのみ設定
        Friend mintRowIndex As Integer = -1
        Friend mintCellIndex As Integer = -1
        Friend mblnCanBeCurrent As Boolean = True           ' ラベル・ヘッダは False
        Friend menmDefaultAlign As MultiRowContentAlignment = MultiRowContentAlignment.MiddleLeft

        Public Property Name As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property Selectable As Boolean = True
        Public Property [ReadOnly] As Boolean

        Public Property Style As CellStyle
            Get
                Return mobjStyle
            End Get
            Set(ByVal value As CellStyle)
                mobjStyle = If(value, New CellStyle())
            End Set
        End Property

        ''' <summary>値。グリッドの行のセルなら再描画・編集中エディタへの反映を行う</summary>
        Public Property Value As Object
            Get
                Return mobjValue
            End Get
            Set(ByVal value As Object)
                mobjValue = value
                If mobjGrid IsNot Nothing Then mobjGrid.NotifyCellValueChanged(Me)
            End Set
        End Property

        Public ReadOnly Property RowIndex As Integer
            Get
                Return mintRowIndex
            End Get
        End Property

        ''' <summary>現在セルにできるか</summary>
        Friend ReadOnly Property CanBeCurrent As Boolean
            Get
                Return mblnCanBeCurrent AndAlso Selectable
            End Get
        End Property

        ''' <summary>Tab / Enter の移動先になるか</summary>
        Friend ReadOnly Property IsNavigationTarget As Boolean
            Get
                Return CanBeCurrent AndAlso TabStop
            End Get
        End Property

        ''' <summary>表示用の文字列</summary>
        Friend Overridable Function GetDisplayText() As String
            If mobjValue Is Nothing OrElse TypeOf mobjValue Is DBNull Then Return ""
            Return Convert.ToString(mobjValue, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>スタイルも複製したコピー（グリッドとの関連は外す）</summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Dim objNew As Cell = DirectCast(MemberwiseClone(), Cell)
            objNew.mobjStyle = mobjStyle.Clone()
            objNew.mobjGrid = Nothing
            objNew.mintRowIndex = -1
            Return objNew
        End Function
    End Class
#End Region

#Region "NumericUpDownCell"
    ''' <summary>数値セル。現在セルになると NumericUpDownEditingControl で編集する</summary>
    Public Class NumericUpDownCell
        Inherits Cell

        Public Property DecimalPlaces As Integer
        Public Property ThousandsSeparator As Boolean
        Public Property Minimum As Decimal = 0D
        Public Property Maximum As Decimal = 100D
        Public Property Increment As Decimal = 1D
        Public Property HighlightText As Boolean
        Public Property InterceptArrowKeys As Boolean = True
        Public Property ShowSpinButton As CellButtonVisibility = CellButtonVisibility.ShowForCurrentCell
        Public Property ShowSpinButtonInEditState As Boolean = True

        Public Sub New()
            Me.Value = 0D
            menmDefaultAlign = MultiRowContentAlignment.MiddleRight
        End Sub

        ''' <summary>値を Decimal にする（変換できなければ 0）</summary>
        Friend Shared Function ToDecimal(ByVal objValue As Object) As Decimal
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return 0D
            Try
                Return Convert.ToDecimal(objValue, CultureInfo.CurrentCulture)
            Catch ex As Exception
                Dim decWork As Decimal
                Decimal.TryParse(Convert.ToString(objValue).Replace(",", ""), NumberStyles.Number, CultureInfo.InvariantCulture, decWork)
                Return decWork
            End Try
        End Function

        ''' <summary>書式化（blnSeparator=False は編集用）</summary>
        Friend Function FormatNumber(ByVal decValue As Decimal, ByVal blnSeparator As Boolean) As String
            Return decValue.ToString(If(blnSeparator, "N", "F") & Math.Max(0, DecimalPlaces).ToString(), CultureInfo.InvariantCulture)
        End Function

        Friend Overrides Function GetDisplayText() As String
            Return FormatNumber(ToDecimal(Value), ThousandsSeparator)
        End Function
    End Class
#End Region

#Region "LabelCell / CheckBoxCell / RowHeaderCell / ColumnHeaderCell"
    ''' <summary>表示専用セル（現在セルにならない）</summary>
    Public Class LabelCell
        Inherits Cell

        Public Sub New()
            Me.Value = ""
            mblnCanBeCurrent = False
        End Sub
    End Class

    ''' <summary>チェックボックスセル。クリックで CellContentClick（値の切替は呼び出し側）</summary>
    Public Class CheckBoxCell
        Inherits Cell

        Public Property CheckAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property Text As String = ""

        ''' <summary>
        ''' Clicking never changes Value in this stub, unlike MultiRow's CheckBoxCell, which toggles
        ''' its own value when clicked.
        ''' </summary>
        Public Sub New()
            Me.Value = False
        End Sub

        ''' <summary>True または 0 以外の数値でチェック状態</summary>
        Friend ReadOnly Property IsChecked As Boolean
            Get
                If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return False
                If TypeOf Value Is Boolean Then Return CBool(Value)
                Try
                    Return CInt(Value) <> 0
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property
    End Class

    ''' <summary>行ヘッダ。ValueFormat の %1% を行番号(1始まり)に置き換えて表示</summary>
    Public Class RowHeaderCell
        Inherits Cell

        Public Property ShowIndicator As Boolean = True
        Public Property ValueFormat As String = ""

        Public Sub New()
            mblnCanBeCurrent = False
            menmDefaultAlign = MultiRowContentAlignment.MiddleCenter
        End Sub

        Friend Overrides Function GetDisplayText() As String
            If String.IsNullOrEmpty(ValueFormat) Then Return MyBase.GetDisplayText()
            Return ValueFormat.Replace("%1%", (mintRowIndex + 1).ToString())
        End Function
    End Class

    ''' <summary>列ヘッダ（Value が見出し文字列）</summary>
    Public Class ColumnHeaderCell
        Inherits Cell

        Public Property FlatStyle As FlatStyle = FlatStyle.Standard
        Public Property HoverDirection As HoverDirection = HoverDirection.None
        Public Property SelectionMode As MultiRowSelectionMode = MultiRowSelectionMode.Column
        Public Property ResizeMode As ResizeMode = ResizeMode.Both

        Public Sub New()
            mblnCanBeCurrent = False
            menmDefaultAlign = MultiRowContentAlignment.MiddleCenter
        End Sub
    End Class
#End Region

#Region "CellCollection"
    ''' <summary>セルのコレクション（名前でも引ける）</summary>
    Public Class CellCollection
        Inherits ObjectModel.Collection(Of Cell)

        Default Public Overloads ReadOnly Property Item(ByVal cellName As String) As Cell
            Get
                Dim intIdx As Integer = IndexOf(cellName)
                If intIdx < 0 Then Throw New ArgumentException("Cell '" & cellName & "' does not exist.", "cellName")
                Return Me.Items(intIdx)
            End Get
        End Property

        Public Overloads Function IndexOf(ByVal cellName As String) As Integer
            For intI As Integer = 0 To Count - 1
                If String.Equals(Me.Items(intI).Name, cellName, StringComparison.Ordinal) Then Return intI
            Next
            Return -1
        End Function
    End Class
#End Region

End Namespace
