''' <summary>F7 ＰＤＦ と画面イメージの印刷（F5 表示・F6 即印字）</summary>
<TestFixture>
Public Class PrintTests
    Private mfrm As mFrmMT2517
    ''' <summary>
    ''' Deleted in setup, so the file checks see only what the current test wrote.
    ''' </summary>
    Private mstrPDF As String = IO.Path.Combine(IO.Path.GetTempPath(), "MT2517_test.PDF")

    <SetUp> Public Sub subSetUp()
        TestHelper.subReset()
        TestHelper.fncExec("INSERT INTO M_TENPO VALUES (1, 1, '本店')")
        IO.File.Delete(mstrPDF)
        Using bmp As New Bitmap(400, 300)
            ' Each setup writes a plain 400×300 blue bitmap to ScreenImage.bmp in the working
            ' directory.
            Graphics.FromImage(bmp).Clear(Color.Blue)
            bmp.Save("ScreenImage.bmp", Imaging.ImageFormat.Bmp)
        End Using
        mfrm = TestHelper.fncStart()
        ' F12 runs the aggregation first, so every print test works on a filled screen.
        subKey(mfrm, Keys.F12)
    End Sub

    <TearDown> Public Sub subTearDown()
        TestHelper.subClose(mfrm)
    End Sub

    <Test> Public Sub 画面イメージを１ページのPDFにする()
        gobjCommDB.mstrCSV_Write_File_Name = mstrPDF
        ' The output file is taken from gobjCommDB, so the PDF lands at mstrPDF.
        gintPrintType = 3
        Call New mFrmRptPrint().ShowDialog()
        ' The PDF header and its dictionary keys are ASCII, so reading as ASCII is enough for
        ' these text matches.
        Dim strPDF As String = IO.File.ReadAllText(mstrPDF, Text.Encoding.ASCII)
        Assert.That(strPDF, Does.StartWith("%PDF"))
        ' The \b keeps "/Type /Pages" from matching, so the count is of page objects only and must
        ' be exactly 1.
        Assert.That(Text.RegularExpressions.Regex.Matches(strPDF, "/Type\s*/Page\b").Count, [Is].EqualTo(1))
        Assert.That(strPDF, Does.Match("/Subtype\s*/Image"))
        ' A 842 × 595 point media box is A4 in landscape.
        Assert.That(strPDF, Does.Contain("/MediaBox[0 0 842 595]"))
    End Sub

    <Test> Public Sub 保存ダイアログの取消はメッセージ21でPDFを作らない()
        ' Closing the save dialog without choosing a file acts as a cancel: status 1, the cancel
        ' message, and no PDF.
        TestHelper.subOnModal("DialogForm", Sub(f) f.Close())
        subKey(mfrm, Keys.F7)
        Assert.That(gobjCommDB.mintCSV_Write_Status, [Is].EqualTo(1))
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo("ＰＤＦ出力を中止しました。"))
        Assert.That(IO.File.Exists(mstrPDF), [Is].False)
    End Sub

    <Test> Public Sub F6は画面イメージを既定のプリンターへ送りメッセージ25()
        ' 既定のプリンターは代役の cups-pdf のキュー PDF で、印刷は $HOME/PDF に PDF として残る
        Dim strDir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' cups-pdf のファイル名はジョブ番号によるので、数ではなく押した後に書かれた PDF を数える
        Dim dtStart As Date = Now.AddSeconds(-1)
        ' A missing directory counts as 0, because the queue may not have created it yet.
        Dim fncCount As Constraints.ActualValueDelegate(Of Integer) =
            Function() If(IO.Directory.Exists(strDir), IO.Directory.GetFiles(strDir, "*.pdf").Count(Function(f) IO.File.GetLastWriteTime(f) >= dtStart), 0)
        subKey(mfrm, Keys.F6)
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo("直接印刷終了しました。"))
        ' The count is polled every 500 ms for up to 30 s, because the queue writes the file after
        ' the key handler has returned.
        Assert.That(fncCount, [Is].EqualTo(1).After(30000, 500))
    End Sub

    <Test> Public Sub F5は印刷プレビューを開く()
        Dim blnPreview As Boolean
        ' Closing the preview lets the modal call inside the F5 handler return.
        TestHelper.subOnModal("PrintPreviewDialog", Sub(f)
                                                       blnPreview = True
                                                       f.Close()
                                                   End Sub)
        subKey(mfrm, Keys.F5)
        Assert.That(blnPreview, [Is].True)
    End Sub

    <Test> Public Sub プレビューを開いたままでも自動更新は終わる()
        Dim blnStuck As Boolean
        ' 集計画面が閉じないまま残ったら、失敗として記録して閉じる（テストを止めないため）
        Dim tmrRescue As New Timer With {.Interval = 10000}
        AddHandler tmrRescue.Tick, Sub()
                                       tmrRescue.Stop()
                                       blnStuck = gFrm集計合計.Visible
                                       If blnStuck Then gFrm集計合計.DialogResult = DialogResult.Cancel
                                   End Sub
        TestHelper.subOnModal("PrintPreviewDialog", Sub(f)
                                                       ' The sale is dated from the database clock, so it
                                                       ' falls on the current day that this screen
                                                       ' aggregates.
                                                       TestHelper.fncExec("INSERT INTO T_URIAGE SELECT 1, CAST(TO_CHAR(LOCALTIMESTAMP, 'YYYYMMDD') AS INTEGER), 1, 1, 1, 500")
                                                       ' Makes the preview the active window while the tick
                                                       ' runs, then clears it so later tests start with no
                                                       ' active window.
                                                       TestHelper.subSetActive(f)
                                                       tmrRescue.Start()
                                                       ' Calls the private tick handler directly instead of
                                                       ' waiting for the form's timer.
                                                       mfrm.GetType().GetMethod("Timer2_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mfrm, {Nothing, EventArgs.Empty})
                                                       TestHelper.subSetActive(Nothing)
                                                       f.Close()
                                                   End Sub)
        subKey(mfrm, Keys.F5)
        Assert.That(blnStuck, [Is].False)
        ' 500 on the label shows that the refresh ran and read the sale added while the preview
        ' was open.
        Assert.That(TestHelper.fncLabel(mfrm, "lblKINGAKU"), [Is].EqualTo("500"))
    End Sub
End Class
