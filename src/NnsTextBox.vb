Namespace NnsTextBox
    ''' <summary>
    ''' 入力チェック付きテキストボックス。NUMERIC・DATE とも数字だけを受け付ける。DATE は編集中
    ''' ８桁の数字を表示し、離れるときに NnsFormat で書式化する。NnsExitCheck が True で値が
    ''' NnsMinValue～NnsMaxValue の外か日付でないとき、NnsErrValue を立て NnsMsg を表示して
    ''' フォーカスを戻す。
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        Public Enum CHAR_MODE
            NORMAL
        End Enum

        Public Enum USE_MODE
            NUMERIC
            [DATE]
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String
        Public Property NnsErrValue As Boolean
        ''' <summary>
        ''' When False, a failed check leaves NnsErrValue False and shows no message. A bad value is
        ''' simply left in the box.
        ''' </summary>
        Public Property NnsExitCheck As Boolean = True
        Public Property NnsFormat As String
        Public Property NnsMaxByte As Integer
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' On entry, a DATE box drops its slashes, so the user edits the bare 8 digits. A
            ' ReadOnly box keeps its formatted text.
            If NnsMode = USE_MODE.DATE AndAlso Not Me.ReadOnly Then Text = Replace(Text, "/", "")
            MyBase.OnEnter(e)
            If NnsSelAll Then SelectAll()
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' Control keys such as Backspace and Enter pass through. Any other non-digit is
            ' dropped, so no minus sign or decimal point can be typed in either mode.
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            ' Enter moves to the next tab stop only when NnsNextFocus is set and the box is on a
            ' form.
            If e.KeyCode = Keys.Enter AndAlso NnsNextFocus AndAlso FindForm() IsNot Nothing Then
                FindForm().SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            ' ReadOnly boxes skip the whole check, so they never raise NnsErrValue.
            If Not Me.ReadOnly Then subExit_Check()
            MyBase.OnLostFocus(e)
        End Sub

        ''' <summary>８桁の日付なら NnsFormat で書式化して True を返す</summary>
        Private Function fncDate_Format() As Boolean
            Dim strVal As String = Replace(Text, "/", "")
            Dim dtDate As Date
            ' Parsing with an exact yyyyMMdd pattern rejects anything that is not 8 digits, and
            ' also rejects impossible days. The text is then left unformatted.
            If Not Date.TryParseExact(strVal, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtDate) Then Return False
            ' The 8 digits are formatted as a number, so NnsFormat has to be a numeric pattern.
            Text = Format(CLng(strVal), NnsFormat)
            Return True
        End Function

        Private Sub subExit_Check()
            Dim strVal As String = Replace(Text, "/", "")
            Dim blnOK As Boolean

            ' Cleared on every exit, so NnsErrValue reflects only the latest check. cntFkeyPanel
            ' reads it right after forcing focus away.
            NnsErrValue = False
            ' An empty NUMERIC box is accepted. An empty DATE box goes on and fails the date
            ' parse.
            If strVal = "" AndAlso NnsMode <> USE_MODE.DATE Then Exit Sub
            ' The range check applies in both modes. For DATE, the 8-digit number is compared, so
            ' the bounds must be in the same yyyyMMdd numeric form. With both bounds left at 0,
            ' only 0 passes.
            blnOK = IsNumeric(strVal) AndAlso CDec(strVal) >= NnsMinValue AndAlso CDec(strVal) <= NnsMaxValue
            ' fncDate_Format is evaluated first. A valid date is therefore reformatted even when
            ' it is out of range.
            If NnsMode = USE_MODE.DATE Then blnOK = fncDate_Format() AndAlso blnOK
            If Not blnOK AndAlso NnsExitCheck Then
                NnsErrValue = True
                MsgBox(NnsMsg)
                ' Focus returns here and NnsErrValue stays True until the next check. That is what
                ' makes cntFkey_Down_Chk drop the key.
                Focus()
            End If
        End Sub
    End Class
End Namespace
