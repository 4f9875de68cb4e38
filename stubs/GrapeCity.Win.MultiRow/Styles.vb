' GcMultiRow グリッドの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain working stand-in for the GrapeCity MultiRow grid, written for this project (no vendor code).
' 列挙型・罫線・セルスタイル。多くは見た目だけの設定値として保持する。

Namespace GrapeCity.Win.MultiRow

#Region "列挙型（デザイナが設定する値のみ）"
    Public Enum CellButtonVisibility
        NotShown
        ShowForCurrentCell
        ShowAlways
    End Enum

    Public Enum EditMode
        EditOnEnter
        EditOnKeystrokeOrF2
        EditOnKeystrokeOrShortcutKey
        EditProgrammatically
    End Enum

    Public Enum GradientDirection
        None
        Vertical
    End Enum

    Public Enum GradientStyle
        None
        Horizontal
        Vertical
        ForwardDiagonal
    End Enum

    Public Enum HoverDirection
        None
    End Enum

    Public Enum ImeSentenceMode
        NoControl
        Disable
    End Enum

    Public Enum LineStyle
        None
        Thin
        Medium
        Thick
    End Enum

    ''' <summary>1..9 = 上中下 × 左中右（StringFormat の計算に使う）</summary>
    Public Enum MultiRowContentAlignment
        NotSet
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    Public Enum MultiRowSelectionMode
        None
        Column
        AllRows
    End Enum

    Public Enum MultiRowTextImageRelation
        Overlay
        ImageBeforeText
    End Enum

    Public Enum MultiRowTriState
        NotSet
        [True]
        [False]
    End Enum

    Public Enum ResizeMode
        None
        Both
    End Enum

    Public Enum TextEffect
        Flat
    End Enum
#End Region

#Region "Line / Border"
    ''' <summary>罫線1本（線種と色）</summary>
    Public Structure Line
        Public ReadOnly Property Style As LineStyle
        Public ReadOnly Property Color As Color

        Public Sub New(ByVal style As LineStyle, ByVal color As Color)
            Me.Style = style
            Me.Color = color
        End Sub
    End Structure

    ''' <summary>セル／行の四辺の罫線</summary>
    Public Class Border
        Public Property Left As Line
        Public Property Top As Line
        Public Property Right As Line
        Public Property Bottom As Line

        ''' <summary>四辺まとめて設定（取得は左辺）</summary>
        Public Property Outline As Line
            Get
                Return Left
            End Get
            Set(ByVal value As Line)
                Left = value : Top = value : Right = value : Bottom = value
            End Set
        End Property

        Public Function Clone() As Border
            Return DirectCast(MemberwiseClone(), Border)
        End Function

        ''' <summary>矩形の四辺を描く</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal rc As Rectangle)
            DrawLine(g, Top, rc.Left, rc.Top, rc.Right - 1, rc.Top)
            DrawLine(g, Bottom, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            DrawLine(g, Left, rc.Left, rc.Top, rc.Left, rc.Bottom - 1)
            DrawLine(g, Right, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
        End Sub

        Private Shared Sub DrawLine(ByVal g As Graphics, ByVal ln As Line, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            If ln.Style = LineStyle.None Then Return
            Dim intWidth As Integer = If(ln.Style = LineStyle.Medium, 2, If(ln.Style = LineStyle.Thick, 3, 1))
            Using objPen As New Pen(If(ln.Color.IsEmpty, Color.Black, ln.Color), intWidth)
                g.DrawLine(objPen, x1, y1, x2, y2)
            End Using
        End Sub
    End Class
#End Region

#Region "CellStyle"
    ''' <summary>セルの表示スタイル。Color.Empty / Nothing は「未設定」</summary>
    Public Class CellStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property DisabledBackColor As Color = Color.Empty
        Public Property DisabledForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property Border As Border
        Public Property TextAlign As MultiRowContentAlignment = MultiRowContentAlignment.NotSet
        Public Property ImageAlign As MultiRowContentAlignment = MultiRowContentAlignment.NotSet
        Public Property ImeMode As ImeMode = ImeMode.NoControl
        Public Property ImeSentenceMode As ImeSentenceMode = ImeSentenceMode.NoControl
        Public Property TextAngle As Single
        Public Property TextEffect As TextEffect = TextEffect.Flat
        Public Property TextImageRelation As MultiRowTextImageRelation = MultiRowTextImageRelation.ImageBeforeText
        Public Property TextIndent As Integer
        Public Property WordWrap As MultiRowTriState = MultiRowTriState.NotSet
        Public Property GradientColors As Color()
        Public Property GradientDirection As GradientDirection = GradientDirection.None
        Public Property GradientStyle As GradientStyle = GradientStyle.None

        Public Function Clone() As CellStyle
            Dim objNew As CellStyle = DirectCast(MemberwiseClone(), CellStyle)
            If Border IsNot Nothing Then objNew.Border = Border.Clone()
            If GradientColors IsNot Nothing Then objNew.GradientColors = DirectCast(GradientColors.Clone(), Color())
            Return objNew
        End Function

        ''' <summary>配置に合わせた StringFormat を作る</summary>
        Friend Function CreateStringFormat(ByVal enmDefault As MultiRowContentAlignment) As StringFormat
            Dim enmAlign As MultiRowContentAlignment = If(TextAlign = MultiRowContentAlignment.NotSet, enmDefault, TextAlign)
            Dim objFmt As New StringFormat()
            Dim intIdx As Integer = CInt(enmAlign) - 1          ' 0..8
            objFmt.Alignment = CType(intIdx Mod 3, StringAlignment)
            objFmt.LineAlignment = CType(intIdx \ 3, StringAlignment)
            If WordWrap <> MultiRowTriState.True Then objFmt.FormatFlags = StringFormatFlags.NoWrap
            objFmt.Trimming = StringTrimming.Character
            Return objFmt
        End Function
    End Class
#End Region

End Namespace
