''' <summary>
''' 画面の設定：F5・F6 で使うプリンター。OK で gstrPrinterNm と画面定義の Xmlプリンター を
''' 変更し、終了時に画面定義ファイルへ保存される。（なし）は端末の既定のプリンター。
''' </summary>
Public Class FrmMT2517_設定
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' First entry in the list. Choosing it stores an empty gstrPrinterNm, and an empty
    ''' gstrPrinterNm selects it again on load, so "" and this text map to each other in both
    ''' directions.
    ''' </summary>
    Private Const C_なし As String = "（なし）"

    Private mlstPrinter As New ListBox With {.Bounds = New Rectangle(10, 30, 380, 160)}
    Private WithEvents mbtnOK As New Button With {.Text = "OK", .Bounds = New Rectangle(190, 200, 95, 30)}
    Private WithEvents mbtnCancel As New Button With {.Text = "キャンセル", .Bounds = New Rectangle(295, 200, 95, 30)}

    Public Sub New()
        Text = gstrPGMID & " 設定"
        ClientSize = New Size(400, 240)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        AcceptButton = mbtnOK
        CancelButton = mbtnCancel
        Controls.Add(New Label With {.Text = "プリンター:", .Bounds = New Rectangle(10, 8, 380, 20)})
        Controls.AddRange({mlstPrinter, mbtnOK, mbtnCancel})
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        mlstPrinter.Items.Add(C_なし)
        For Each strName As String In Printing.PrinterSettings.InstalledPrinters
            mlstPrinter.Items.Add(strName)
        Next
        ' A remembered printer that is no longer installed is appended to the list. Without this,
        ' setting SelectedItem to it would match no item, and the current setting could not be
        ' shown or kept.
        If gstrPrinterNm <> "" AndAlso Not mlstPrinter.Items.Contains(gstrPrinterNm) Then mlstPrinter.Items.Add(gstrPrinterNm)
        mlstPrinter.SelectedItem = If(gstrPrinterNm = "", C_なし, gstrPrinterNm)
    End Sub

    Private Sub mbtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnOK.Click
        ' After OnLoad there is always a selection, because the remembered name is either in the
        ' list or was just added. Only the (なし) entry turns back into an empty string.
        gstrPrinterNm = If(CStr(mlstPrinter.SelectedItem) = C_なし, "", CStr(mlstPrinter.SelectedItem))
        ' Every open mFrmMT2517 gets the same value. If none is open, only the global
        ' gstrPrinterNm changes.
        For Each frm As mFrmMT2517 In Application.OpenForms.OfType(Of mFrmMT2517)()
            frm.mXml画面定義.Xmlプリンター = gstrPrinterNm
        Next
        Close()
    End Sub

    ''' <summary>
    ''' Cancel leaves gstrPrinterNm and every screen definition unchanged.
    ''' </summary>
    Private Sub mbtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnCancel.Click
        Close()
    End Sub
End Class
