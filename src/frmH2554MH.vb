' Holds the disposal routine, the name of the class-specific XML settings file and the form-level
' state of a Windows Forms form. The fields keep flags for function-key availability, a cancelled
' confirmation, errors, key direction and a pending double-click, plus a saved connection state.
Imports frmMASTER_GET.clsEDIT
Imports frmMASTER_GET.clsDATE
Imports frmMASTER_GET.clsIO
Imports GrapeCity.Win.MultiRow
Imports System.Data.OracleClient
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf.Section
Imports frmSYOHN_SELECT

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer's component container is released, and only when disposing is true;
        ' the base call below runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数定義"
    Private Const C_FILE_MyXML As String = "\INI\H2554MH_歩積み変更入力.xml"    'クラス別設定XMLファイル名
#End Region

#Region "変数"
    Private mblnFkeyUse() As Boolean                        'F1～F12の使用可不可設定
    Private mblnChk_Cancel As Boolean                       '確認メッセージでの「キャンセル」選択チェック Keydownで設定 ProcessCMDKey、Initializeで初期化
    Private mblnERR_On As Boolean                           'エラー発生チェック(True：発生)
    Private mblnFlgUpKey As Boolean                         'キー上下フラグ
    Private mctrlKey() As Control                           '検索対象キー値取得配列
    Private mXml画面定義 As XmlData
    Private mblnDoubleAction As Boolean                     '配分引当のダブルクリック保留用

    ''' <summary>
    ''' Typed as ConnectionState, so it records whether a connection was open, closed or in another
    ''' state.
    ''' </summary>
    Private mIniCnnState As ConnectionState

    Private mblnModeASP As Boolean 'ASPファイルアクセス用
#End Region

End Class
