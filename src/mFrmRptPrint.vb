''' <summary>
''' 画面イメージ（subScreenImage_Get が書いた ScreenImage.bmp）の印刷。表示されたときに
''' gintPrintType 1：印刷プレビュー　2：プリンターへ即印字　3：ＰＤＦファイル
''' （gobjCommDB.mstrCSV_Write_File_Name）を行い、自分で閉じる。用紙は A4 横。
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loaded only for preview and direct print. The Finally block disposes it.
    ''' </summary>
    Private mimgScreen As Image
    Private WithEvents mpdcPrint As New Printing.PrintDocument

    Public Sub New()
        ShowInTaskbar = False
        ' The form only hosts the work done in OnShown and closes itself afterwards.
        WindowState = FormWindowState.Minimized
        Text = "印刷"
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        Dim strFile As String = "ScreenImage.bmp"

        MyBase.OnShown(e)
        ' A relative path, so it resolves against the current directory. When gintSYS_TYPE is not
        ' 0, the file is looked for in the user's own folder.
        If gobjCommDB.gintSYS_TYPE <> 0 Then strFile = "LOCALUSER\" & gobjCommDB.gstrUSER_ID & "\ScreenImage.bmp"
        Try
            Select Case gintPrintType
                Case 1, 2
                    ' Image.FromFile keeps the file locked until Dispose, which the Finally block
                    ' calls.
                    mimgScreen = Image.FromFile(strFile)
                    ' Mono は Landscape = True のプレビューを縦に描くため、横長の用紙で指定する
                    mpdcPrint.DefaultPageSettings.PaperSize = New Printing.PaperSize("A4横", 1169, 827)
                    mpdcPrint.DefaultPageSettings.Landscape = False
                    If gintPrintType = 1 Then
                        ' The preview draws through PrintPage while the dialog is open. mimgScreen
                        ' must stay loaded until ShowDialog returns, and it does, because disposal
                        ' comes later in Finally.
                        Using dlg As New PrintPreviewDialog With {.Document = mpdcPrint, .WindowState = FormWindowState.Maximized}
                            dlg.ShowDialog()
                        End Using
                    Else
                        ' gstrPrinterNm wins, then gstrIniプリンター. If both are empty, the printer
                        ' settings are left untouched.
                        If gstrPrinterNm <> "" Then
                            mpdcPrint.PrinterSettings.PrinterName = gstrPrinterNm
                        ElseIf gstrIniプリンター <> "" Then
                            mpdcPrint.PrinterSettings.PrinterName = gstrIniプリンター
                        End If
                        ' StandardPrintController prints without showing a progress dialog.
                        mpdcPrint.PrintController = New Printing.StandardPrintController
                        mpdcPrint.Print()
                    End If
                Case 3
                    subPDF_Write(strFile)
            End Select
        Catch ex As Exception
            ' Any error is shown as a message, and the form still closes afterwards.
            MsgBox(ex.Message)
        Finally
            ' In PDF mode this is Nothing, because the PDF path loads the file separately as an
            ' XImage.
            If mimgScreen IsNot Nothing Then mimgScreen.Dispose()
        End Try
        Close()
    End Sub

    ''' <summary>縦横比を保って枠の中央に収めた位置と大きさ</summary>
    Private Function fncFit(ByVal dblImgW As Double, ByVal dblImgH As Double, ByVal rctBox As RectangleF) As RectangleF
        ' Takes the smaller of the two ratios so that both sides fit. For example, a 1000×500
        ' image in an 800×800 box gets scale min(0.8, 1.6) = 0.8, size 800×400, and offset
        ' (800−400)/2 = 200 from the top.
        Dim dblScale As Double = Math.Min(rctBox.Width / dblImgW, rctBox.Height / dblImgH)
        Dim sngW As Single = CSng(dblImgW * dblScale)
        Dim sngH As Single = CSng(dblImgH * dblScale)
        Return New RectangleF(rctBox.X + (rctBox.Width - sngW) / 2, rctBox.Y + (rctBox.Height - sngH) / 2, sngW, sngH)
    End Function

    Private Sub mpdcPrint_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles mpdcPrint.PrintPage
        ' MarginBounds is the page minus its margins, in hundredths of an inch. The image is
        ' fitted inside it.
        e.Graphics.DrawImage(mimgScreen, fncFit(mimgScreen.Width, mimgScreen.Height, e.MarginBounds))
        ' The whole image goes on one page.
        e.HasMorePages = False
    End Sub

    Private Sub subPDF_Write(ByVal strFile As String)
        Using docPDF As New PdfSharp.Pdf.PdfDocument
            Dim page As PdfSharp.Pdf.PdfPage = docPDF.AddPage()
            page.Size = PdfSharp.PageSize.A4
            page.Orientation = PdfSharp.PageOrientation.Landscape
            Using gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(page),
                  ximg As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromFile(strFile)
                ' Pixel sizes are used so that the aspect ratio follows the bitmap, whatever its
                ' DPI. The 28 pt margin on each side is about 10 mm.
                Dim rct As RectangleF = fncFit(ximg.PixelWidth, ximg.PixelHeight,
                    New RectangleF(28, 28, CSng(page.Width.Point - 56), CSng(page.Height.Point - 56)))
                gfx.DrawImage(ximg, rct.X, rct.Y, rct.Width, rct.Height)
            End Using
            ' Written to the path held in gobjCommDB.mstrCSV_Write_File_Name, which must be set
            ' before the print form is shown.
            docPDF.Save(gobjCommDB.mstrCSV_Write_File_Name)
        End Using
    End Sub
End Class
