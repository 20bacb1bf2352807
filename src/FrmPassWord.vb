''' <summary>パスワード入力。OK で入力値、キャンセルで 0 を mintPassWord に返す。</summary>
Public Class FrmPassWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller reads this after ShowDialog returns. A value of 0 comes from Cancel and also from
    ''' an empty entry.
    ''' </summary>
    Public mintPassWord As Integer

    ''' <summary>
    ''' The NUMERIC mode accepts only digits, and there are at most 9 of them. So the largest entry,
    ''' 999,999,999, still fits the Integer that CInt produces on OK.
    ''' </summary>
    Private mtxtPassWord As New NnsTextBox.NnsTextBox With {.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC,
        .NnsExitCheck = False, .PasswordChar = "*"c, .MaxLength = 9, .Bounds = New Rectangle(110, 20, 150, 24)}
    Private WithEvents mbtnOK As New Button With {.Text = "OK", .Bounds = New Rectangle(60, 60, 90, 30)}
    Private WithEvents mbtnCancel As New Button With {.Text = "キャンセル", .Bounds = New Rectangle(170, 60, 90, 30)}

    Public Sub New()
        Text = "パスワード"
        ClientSize = New Size(320, 110)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        AcceptButton = mbtnOK
        CancelButton = mbtnCancel
        Controls.Add(New Label With {.Text = "パスワード:", .Bounds = New Rectangle(10, 22, 100, 24)})
        Controls.AddRange({mtxtPassWord, mbtnOK, mbtnCancel})
    End Sub

    ''' <summary>
    ''' The form instance is reused (gobjPassWord), so the result and the text are reset on every
    ''' show. Otherwise the previous entry would still be there when the dialog opens again.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        mintPassWord = 0
        mtxtPassWord.Text = ""
        mtxtPassWord.Focus()
    End Sub

    Private Sub mbtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnOK.Click
        ' Val of an empty box is 0, and leading zeros are dropped. For example, "0123" gives 123.
        mintPassWord = CInt(Val(mtxtPassWord.Text))
        Close()
    End Sub

    Private Sub mbtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnCancel.Click
        mintPassWord = 0
        Close()
    End Sub
End Class
