Namespace NnsTextBox

    ''' <summary>
    ''' 入力制御付きテキストボックス
    ''' Enterキーでの次項目移動、入力文字・バイト数の制限、日付書式の編集、
    ''' 項目を離れる時の値チェック（エラー時はフォーカスを残す）を行います。
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

#Region "列挙型"
        ''' <summary>文字種モード</summary>
        Public Enum CHAR_MODE
            None = 0
        End Enum

        ''' <summary>入力モード　onlyAlphaNumeric:数値項目</summary>
        Public Enum USE_MODE
            UseNNSMode = 0
            AllMode = 1
            ''' <summary>
            ''' This mode limits keystrokes to digits, plus '-' and '.' when allowed, and makes the
            ''' leave check parse the whole text as a decimal within NnsMinValue..NnsMaxValue.
            ''' </summary>
            onlyAlphaNumeric = 2
        End Enum
#End Region

#Region "定数"
        ''' <summary>
        ''' NnsFormat is compared with this exact string, and only a match turns on slash editing
        ''' and calendar validation.
        ''' </summary>
        Private Const C_FMT_DATE As String = "0000/00/00"     '日付書式
#End Region

#Region "共通変数"
        ''' <summary>
        ''' 全テキストボックス共通の終了チェック可否。F1/F3/F13クリック中はフォームが False にする。
        ''' </summary>
        Public Shared NnsExitCheckSh As Boolean = True
#End Region

#Region "クラス変数"
        ''' <summary>
        ''' Set in OnEnter when a mouse button is down as focus arrives, and consumed and cleared by
        ''' the next OnMouseUp.
        ''' </summary>
        Private mblnMouseEnter As Boolean                   'マウスクリックで入った(全選択の保留用)
#End Region

#Region "プロパティ"
        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.None   '文字種モード
        Public Property NnsDecimal As Byte = 0                      '小数桁数
        Public Property NnsDefault As String = ""                   '既定値
        ''' <summary>
        ''' Only OnValidating writes this, and only when a check actually runs; while checking is
        ''' switched off the previous result stays.
        ''' </summary>
        Public Property NnsErrValue As Boolean = False              '終了チェック結果(True:エラー)
        Public Property NnsExitCheck As Boolean = True              '終了チェック有無
        Public Property NnsFormat As String = ""                    '表示書式("0000/00/00":日付)
        ''' <summary>
        ''' Counted by fncByteLen rather than by characters; the default equals Short.MaxValue.
        ''' </summary>
        Public Property NnsMaxByte As Short = 32767                 '最大バイト数
        ''' <summary>
        ''' For date fields the range applies to the eight-digit number without slashes, so the
        ''' default admits any eight-digit value.
        ''' </summary>
        Public Property NnsMaxValue As Decimal = 99999999D          '最大値
        Public Property NnsMinValue As Decimal = 0D                 '最小値
        Public Property NnsMode As USE_MODE = USE_MODE.AllMode      '入力モード
        Public Property NnsMsg As String = ""                       'エラーメッセージ
        Public Property NnsNextFocus As Boolean = True              'Enterで次項目へ移動
        Public Property NnsOnlyChar As String = ""                  '入力許可文字(空:制限なし)
        Public Property NnsSelAll As Boolean = True                 '入った時に全選択
        Public Property Nnsﾏｲﾅｽ As Boolean = False                  'マイナス入力可
#End Region

#Region "イベント"
        ''' <summary>
        ''' Enterキー：NnsNextFocus なら次のコントロールへ（キーはここで消す）、
        ''' そうでなければフォームの KeyDown へそのまま渡す
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            ' Alt+Enter and Ctrl+Enter are excluded, so they still go through MyBase to KeyDown
            ' subscribers.
            If e.KeyCode = Keys.Enter AndAlso Not e.Alt AndAlso Not e.Control _
                AndAlso Me.NnsNextFocus Then
                ' SuppressKeyPress stops the KeyPress that would follow, and returning before
                ' MyBase means KeyDown subscribers of this box never see the handled Enter.
                e.Handled = True
                e.SuppressKeyPress = True
                subNextFocus()
                Exit Sub
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>入力文字チェック（不可の文字は捨てる）</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' Rejected characters are marked handled before MyBase, so KeyPress subscribers never
            ' see them and the character is not inserted.
            If Not fncKeyChar_Chk(e.KeyChar) Then
                e.Handled = True
                Exit Sub
            End If
            ' Subscribers still receive the Enter character first; only after that is it swallowed
            ' in single-line mode.
            MyBase.OnKeyPress(e)
            'Enterの文字は入れない（ビープ音防止）
            If e.KeyChar = ChrW(13) AndAlso Not Me.Multiline Then e.Handled = True
        End Sub

        ''' <summary>入った時の全選択</summary>
        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            MyBase.OnEnter(e)
            ' SelectAll here only lasts for keyboard entry, because a mouse click then places the
            ' caret, which is why the flag below is checked in OnMouseUp.
            If Me.NnsSelAll Then
                Me.SelectAll()
                'マウスで入った時はクリックでキャレットが置かれるので、MouseUp で選択し直す
                mblnMouseEnter = (Control.MouseButtons <> MouseButtons.None)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseUp(e)
            ' The text is reselected only if the click left no selection, so a drag-selection made
            ' by the user is kept; the flag is cleared on every mouse-up so later clicks place the
            ' caret normally.
            If mblnMouseEnter AndAlso Me.SelectionLength = 0 Then Me.SelectAll()
            mblnMouseEnter = False
        End Sub

        ''' <summary>
        ''' 終了チェック（エラー時はメッセージを出し、フォーカスを残す）
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            '日付書式の編集
            If Me.NnsFormat = C_FMT_DATE Then subDate_Edit()

            ' Both the per-box NnsExitCheck and the shared NnsExitCheckSh must be True; the date
            ' reformatting above runs either way.
            If Me.NnsExitCheck AndAlso NnsExitCheckSh Then
                If fncExit_Chk() Then
                    Me.NnsErrValue = False
                Else
                    Me.NnsErrValue = True
                    MessageBox.Show(Me.NnsMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Cancelling keeps focus in this box, and the following SelectAll highlights
                    ' the rejected value for retyping.
                    e.Cancel = True
                    Me.SelectAll()
                End If
            End If
            ' MyBase runs even after a failed check, so Validating subscribers are still raised
            ' and see e.Cancel already True.
            MyBase.OnValidating(e)
        End Sub
#End Region

#Region "フォーカス移動 (Sub subNextFocus)"
        ''' <summary>
        ''' Does nothing while the box is not on a form; otherwise it moves in tab order and wraps
        ''' from the last control to the first.
        ''' </summary>
        Private Sub subNextFocus()
            Dim objForm As Form = Me.FindForm()
            If objForm Is Nothing Then Exit Sub
            'タブストップのみ・ネスト含む・最後なら先頭へ
            objForm.SelectNextControl(Me, True, True, True, True)
        End Sub
#End Region

#Region "入力文字チェック (Function fncKeyChar_Chk)"
        ''' <summary>
        ''' 入力文字の可否を返します（True:可）
        ''' </summary>
        Private Function fncKeyChar_Chk(ByVal chrKey As Char) As Boolean
            '制御キー(BackSpace等)は常に可
            If Char.IsControl(chrKey) Then Return True

            '数値項目：数字のみ（"-"はマイナス可、"."は小数桁ありの時）
            If Me.NnsMode = USE_MODE.onlyAlphaNumeric Then
                ' With Nnsﾏｲﾅｽ False and NnsDecimal 0, only 0–9 pass; where and how often '-' or
                ' '.' appear is not checked here and is left to the parse in fncExit_Chk.
                If Not (chrKey >= "0"c AndAlso chrKey <= "9"c) _
                    AndAlso Not (chrKey = "-"c AndAlso Me.Nnsﾏｲﾅｽ) _
                    AndAlso Not (chrKey = "."c AndAlso Me.NnsDecimal > 0) Then
                    Return False
                End If
            End If

            '入力許可文字の指定あり
            If Me.NnsOnlyChar <> "" AndAlso Me.NnsOnlyChar.IndexOf(chrKey) < 0 Then Return False

            '最大バイト数（選択中の文字は置き換わる）
            Dim intByte As Integer = fncByteLen(Me.Text) - fncByteLen(Me.SelectedText) + fncByteLen(chrKey.ToString)
            ' The new length counts the selection as replaced: text "ABCD" (4 bytes) with "CD"
            ' selected and a full-width key typed gives 4 - 2 + 2 = 4, which is accepted when
            ' NnsMaxByte is 4.
            If intByte > Me.NnsMaxByte Then Return False

            Return True
        End Function
#End Region

#Region "バイト数取得 (Function fncByteLen)"
        ''' <summary>
        ''' バイト数（全角2・半角1、半角カナは1）
        ''' </summary>
        Private Shared Function fncByteLen(ByVal strText As String) As Integer
            Dim intLen As Integer = 0
            For Each chrW As Char In strText
                ' Code points up to &HFF and the half-width katakana block &HFF61–&HFF9F count 1,
                ' and every other char counts 2; for example "A" plus one full-width character
                ' gives 1 + 2 = 3.
                If AscW(chrW) <= &HFF OrElse (AscW(chrW) >= &HFF61 AndAlso AscW(chrW) <= &HFF9F) Then
                    intLen += 1
                Else
                    intLen += 2
                End If
            Next
            Return intLen
        End Function
#End Region

#Region "日付書式編集 (Sub subDate_Edit)"
        ''' <summary>
        ''' "/"を除いた数字が8桁なら yyyy/MM/dd で表示
        ''' </summary>
        Private Sub subDate_Edit()
            ' Accepts input typed with or without slashes, so "12345678" and "1234/5678" both
            ' become "1234/56/78"; any other digit count is left unchanged for fncExit_Chk to
            ' judge.
            Dim strNum As String = Me.Text.Replace("/", "")
            If strNum.Length = 8 AndAlso fncIsDigit(strNum) Then
                Me.Text = strNum.Substring(0, 4) & "/" & strNum.Substring(4, 2) & "/" & strNum.Substring(6, 2)
            End If
        End Sub
#End Region

#Region "終了チェック (Function fncExit_Chk)"
        ''' <summary>
        ''' 値チェック（True:正常）。空欄はチェックしない。
        ''' 数値項目・日付項目は 最小値～最大値、日付項目は 0 以外なら暦日(yyyyMMdd)であること。
        ''' </summary>
        Private Function fncExit_Chk() As Boolean
            Dim decValue As Decimal
            Dim dteWK As DateTime

            ' Empty text always passes, so a blank field is never held to NnsMinValue.
            If Me.Text = "" Then Return True

            If Me.NnsFormat = C_FMT_DATE Then
                Dim strNum As String = Me.Text.Replace("/", "")
                ' More than eight digits fails at once, while shorter numbers go on to the range
                ' check.
                If Not fncIsDigit(strNum) OrElse strNum.Length > 8 Then Return False
                decValue = CDec(strNum)
                If decValue < Me.NnsMinValue OrElse decValue > Me.NnsMaxValue Then Return False
                ' A value of zero within range is accepted as "no date"; any other value must
                ' parse as an exact yyyyMMdd calendar day in the invariant culture.
                If decValue <> 0 AndAlso Not DateTime.TryParseExact(strNum, "yyyyMMdd", _
                        Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dteWK) Then
                    Return False
                End If

            ElseIf Me.NnsMode = USE_MODE.onlyAlphaNumeric Then
                ' The invariant culture fixes '.' as the decimal separator; thousands separators,
                ' spaces and exponents fail because only a leading sign and a decimal point are
                ' allowed.
                If Not Decimal.TryParse(Me.Text, Globalization.NumberStyles.AllowLeadingSign Or _
                        Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, decValue) Then
                    Return False
                End If
                If decValue < Me.NnsMinValue OrElse decValue > Me.NnsMaxValue Then Return False
            End If

            Return True
        End Function

        ''' <summary>半角数字のみか（空はFalse）</summary>
        Private Shared Function fncIsDigit(ByVal strText As String) As Boolean
            ' An empty string returns False, so text made only of slashes fails the date check.
            If strText = "" Then Return False
            For Each chrW As Char In strText
                If chrW < "0"c OrElse chrW > "9"c Then Return False
            Next
            Return True
        End Function
#End Region

    End Class

End Namespace
