Namespace cntFkeyPanel
    ''' <summary>
    ''' ファンクションキーパネル：１２個のキーボタン（１段目 1～12、シフト中は２段目 13～24）、
    ''' メッセージ行とプログレスバー。
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Number of physical buttons. Key numbers 13 to 24 reuse the same buttons when row 2 is
        ''' shown.
        ''' </summary>
        Private Const C_KEY As Integer = 12
        ''' <summary>
        ''' The per-key arrays have C_MAX + 1 elements and are used from 1 to 24. Element 0 is never
        ''' read.
        ''' </summary>
        Public Const C_MAX As Integer = 24

        ''' <summary>
        ''' Whether each key number can run. Both clicks and F-keys check this before raising
        ''' cntFkey_Down.
        ''' </summary>
        Public mcntFPintF_FUNC(C_MAX) As Boolean
        Public mcntFPstrL_NAME(C_MAX) As String
        Public mcntFPstrB_NAME(C_MAX) As String
        Public mcntFPcolBColor(C_MAX) As Color
        Public mcntFPcolFColor(C_MAX) As Color
        Public mcntFPstrMsg As String
        ''' <summary>(0) 最大値　(1) 現在値</summary>
        Public mcntFPintPbar(1) As Integer

        ''' <summary>ボタンまたはキーで実行されたキー番号（1～24）</summary>
        Public Event cntFkey_Down(ByVal e As Integer)
        ''' <summary>e True：マウス（フォーカスが移る前）、False：キーボード</summary>
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        ''' <summary>
        ''' Elements 1 to 12 hold the buttons. Element 0 stays Nothing.
        ''' </summary>
        Private mbtnKey(C_KEY) As Button
        Private mlblMsg As New Label
        Private mpbrBar As New ProgressBar
        ''' <summary>
        ''' This is 1 or 2 and decides which key numbers the buttons stand for.
        ''' </summary>
        Private mintRow As Integer = 1 '表示中の段

        Public Sub New()
            ' 1012 \ 12 = 84 px per slot. Each button is 80 px wide at x = (i-1)*84+2, so button
            ' 12 starts at 926.
            Dim intW As Integer = 1012 \ C_KEY
            For intI As Integer = 1 To C_KEY
                ' TabStop False keeps Tab from ever landing on a key, so only the explicit Focus
                ' in cntFkey_Down_Chk moves focus there. Tag holds the button's position, from 1
                ' to 12.
                mbtnKey(intI) = New Button With {.Tag = intI, .TabStop = False, .Enabled = False,
                    .Bounds = New Rectangle((intI - 1) * intW + 2, 2, intW - 4, 58)}
                AddHandler mbtnKey(intI).MouseDown, AddressOf subKey_MouseDown
                AddHandler mbtnKey(intI).Click, AddressOf subKey_Click
                Controls.Add(mbtnKey(intI))
            Next
            mlblMsg.Bounds = New Rectangle(2, 64, 760, 30)
            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mpbrBar.Bounds = New Rectangle(766, 64, 242, 30)
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)
        End Sub

        ''' <summary>全キーを無効・空白にし、メッセージとバーを消す</summary>
        Public Sub mcntFP_Init()
            ' ReDim resets every key to disabled, with no label and Color.Empty. cntsubFP_Disp
            ' turns the empty colours into the system defaults.
            ReDim mcntFPintF_FUNC(C_MAX), mcntFPstrL_NAME(C_MAX), mcntFPstrB_NAME(C_MAX)
            ReDim mcntFPcolBColor(C_MAX), mcntFPcolFColor(C_MAX), mcntFPintPbar(1)
            mcntFPstrMsg = ""
            ' This also switches the panel back to row 1.
            cntsubFP_Disp(1)
            cntsubFP_Disp(5)
            cntsubFP_Disp(6)
        End Sub

        ''' <summary>1：１段目　2：２段目　5：メッセージ　6：プログレスバー</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintRow = intMode
                    For intI As Integer = 1 To C_KEY
                        ' For example, button 3 with row 2 shown is key 3 + 12 = 15.
                        Dim intK As Integer = intI + (mintRow - 1) * C_KEY
                        mbtnKey(intI).Text = mcntFPstrL_NAME(intK) & vbCrLf & mcntFPstrB_NAME(intK)
                        mbtnKey(intI).BackColor = If(mcntFPcolBColor(intK).IsEmpty, SystemColors.Control, mcntFPcolBColor(intK))
                        mbtnKey(intI).ForeColor = If(mcntFPcolFColor(intK).IsEmpty, SystemColors.ControlText, mcntFPcolFColor(intK))
                        mbtnKey(intI).Enabled = mcntFPintF_FUNC(intK)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    ' A negative maximum becomes 0, and the value is clamped into 0 to Maximum,
                    ' because ProgressBar.Value throws outside that range. For example, maximum 10
                    ' and current 15 shows 10.
                    mpbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mpbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbrBar.Maximum)
            End Select
        End Sub

        ''' <summary>
        ''' キーボードのＦキー（1～12）。２段目表示中は 13～24 として扱う。クリックと同じく先にキーへ
        ''' フォーカスを移して入力欄を離れるときのチェックを通し、入力欄が自分のチェックでエラーなら
        ''' キーを実行しない。キーがフォーカスを動かさなかったときは入力欄に戻す。
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intI As Integer)
            ' Numbers outside 1 to 12 are ignored. A caller in row 2 still passes 1 to 12.
            If intI < 1 Or intI > C_KEY Then Exit Sub
            Dim intK As Integer = intI + (mintRow - 1) * C_KEY
            ' Raised before the enabled check, so listeners hear about disabled keys too.
            RaiseEvent cntFkey_Mouse(False, intK)
            If Not mcntFPintF_FUNC(intK) Then Exit Sub
            Dim txtBox As NnsTextBox.NnsTextBox = TryCast(ParentForm.ActiveControl, NnsTextBox.NnsTextBox)
            If txtBox IsNot Nothing Then
                ' Moving focus to the button runs the text box's OnLostFocus check right away. If
                ' the box fails, it shows its message and takes focus back before the next line
                ' runs.
                mbtnKey(intI).Focus()
                If txtBox.NnsErrValue Then Exit Sub
            End If
            RaiseEvent cntFkey_Down(intK)
            ' If the key's handler left focus on the button, focus goes back to the text box so
            ' typing can continue there.
            If txtBox IsNot Nothing AndAlso mbtnKey(intI).Focused Then txtBox.Focus()
        End Sub

        Private Sub subKey_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            ' The key number is computed the same way as in cntFkey_Down_Chk, using the row shown
            ' at the time of the press.
            RaiseEvent cntFkey_Mouse(True, CInt(CType(sender, Button).Tag) + (mintRow - 1) * C_KEY)
        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim intK As Integer = CInt(CType(sender, Button).Tag) + (mintRow - 1) * C_KEY
            ' The enabled flag is checked again, because the flags can change without the buttons
            ' being redrawn.
            If mcntFPintF_FUNC(intK) Then RaiseEvent cntFkey_Down(intK)
        End Sub
    End Class
End Namespace
