' GcMultiRow グリッドの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain working stand-in for the GrapeCity MultiRow grid, written for this project (no vendor code).
' セクション（行・列ヘッダ）とテンプレート。

Namespace GrapeCity.Win.MultiRow

#Region "Section / Row / ColumnHeaderSection"
    ''' <summary>セルを並べた矩形領域</summary>
    Public MustInherit Class Section
        Public Property Name As String = ""
        Public Property Height As Integer
        Public Property Width As Integer
        Public Property Border As Border
        Public ReadOnly Property Cells As New CellCollection()
    End Class

    ''' <summary>明細行。テンプレートの Row と、グリッドの各行（セルは複製）の両方に使う</summary>
    Public Class Row
        Inherits Section

        Friend mintIndex As Integer = -1

        Public ReadOnly Property Index As Integer
            Get
                Return mintIndex
            End Get
        End Property
    End Class

    Public Class ColumnHeaderSection
        Inherits Section
    End Class

    Public Class ColumnHeaderSectionCollection
        Inherits ObjectModel.Collection(Of ColumnHeaderSection)

        Public Sub AddRange(ByVal sections As ColumnHeaderSection())
            For Each objSection As ColumnHeaderSection In sections
                Add(objSection)
            Next
        End Sub
    End Class

    ''' <summary>グリッドの行（読み取り専用のビュー）</summary>
    Public Class RowCollection
        Inherits ObjectModel.ReadOnlyCollection(Of Row)

        ''' <summary>
        ''' This view has no Add, Insert or Remove, unlike the MultiRow RowCollection behind
        ''' GcMultiRow.Rows, which adds and removes rows; changes to the wrapped list still show
        ''' through.
        ''' </summary>
        Friend Sub New(ByVal lstRows As IList(Of Row))
            MyBase.New(lstRows)
        End Sub
    End Class
#End Region

#Region "Template"
    ''' <summary>行レイアウトの定義（デザイナで継承して使う）</summary>
    Public Class Template
        Inherits System.ComponentModel.Component

        Public Property Height As Integer
        Public Property Width As Integer
        Public ReadOnly Property Row As New Row()
        Public ReadOnly Property ColumnHeaders As New ColumnHeaderSectionCollection()

        ''' <summary>列ヘッダの高さ合計</summary>
        Friend ReadOnly Property ColumnHeadersHeight As Integer
            Get
                Return ColumnHeaders.Sum(Function(objSection) objSection.Height)
            End Get
        End Property
    End Class
#End Region

End Namespace
