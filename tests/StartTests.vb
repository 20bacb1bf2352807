''' <summary>
''' Covers what the screen shows when it starts and what is kept across a close and a restart.
''' StartTests opens the form on reset data, reads the header slots and the F12 caption, and checks
''' that opening writes the screen definition file. CloseTests seeds stores 2 and 4, then covers an
''' operator code from the settings file that is not registered, the Shift key swapping to the
''' second row of key captions, and the printer and store range being saved by F1 and read back on
''' restart. Forms opened here are closed in Finally blocks or by F1, so a failed assert does not
''' leave a screen open.
''' </summary>
<TestFixture>
Public Class StartTests
    <SetUp> Public Sub subSetUp()
        TestHelper.subReset()
    End Sub

    <Test> Public Sub 起動で見出しと担当者と１段目のキーを表示する()
        Dim frm As mFrmMT2517 = TestHelper.fncStart()
        Try
            Assert.That(frm.CntHP.mcntHP_NAME(0), [Is].EqualTo("リアル店舗別売上状況"))
            Assert.That(frm.CntHP.mcntHP_NAME(1), [Is].EqualTo("本店"))
            ' Slots 8 and 9 show the operator code and name; subReset seeds operator 1 as 管理者.
            Assert.That(frm.CntHP.mcntHP_NAME(8), [Is].EqualTo("1"))
            Assert.That(frm.CntHP.mcntHP_NAME(9), [Is].EqualTo("管理者"))
            Assert.That(frm.CntFP.mcntFPstrB_NAME(12), [Is].EqualTo("実行"))
            ' subReset deletes the definition file, so its existence shows that starting the
            ' screen writes it.
            Assert.That(IO.File.Exists(TestHelper.strDefFile), [Is].True)
        Finally
            TestHelper.subClose(frm)
        End Try
    End Sub
End Class

<TestFixture>
Public Class CloseTests
    <SetUp> Public Sub subSetUp()
        TestHelper.subReset()
        TestHelper.fncExec("INSERT INTO M_TENPO VALUES (1, 2, '駅前店'), (1, 4, '港店')")
    End Sub

    <Test> Public Sub 未登録の担当者はメッセージ87で選ぶまで検索を開き店舗範囲は変えない()
        ' 店舗範囲 2～4 を保存した画面定義で始める
        TestHelper.subClose(TestHelper.fncStart())
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim strDef As String = IO.File.ReadAllText(TestHelper.strDefFile, sjis)
        ' The saved range is stored as five-digit, zero-padded values; 00000 and 99999 are
        ' replaced with 00002 and 00004.
        strDef = strDef.Replace("<Xml店舗S>00000<", "<Xml店舗S>00002<").Replace("<Xml店舗E>99999<", "<Xml店舗E>00004<")
        IO.File.WriteAllText(TestHelper.strDefFile, strDef, sjis)
        ' The only operator becomes code 3, so the code 1 in the settings file is no longer
        ' registered.
        TestHelper.fncExec("UPDATE M_TANTO SET TANTO_CD = 3")
        Dim strHeader As String = Nothing
        TestHelper.subOnModal("mfrmMASTER_GET",
            Sub(f)
                ' While the search is open, header slot 9 shows the not-registered message instead
                ' of a name.
                strHeader = Application.OpenForms.OfType(Of mFrmMT2517)().First().CntHP.mcntHP_NAME(9)
                subChoose(3)
            End Sub)
        Dim frm As mFrmMT2517 = TestHelper.fncStart()
        Try
            Assert.That(strHeader, [Is].EqualTo("担当者が登録されていません。"))
            Assert.That(CLng(frm.CntHP.mcntHP_NAME(8)), [Is].EqualTo(3))
            ' Moving focus through each box runs its leave handling; the range read from the
            ' definition file must survive this with store names filled in.
            For Each strBox As String In {"txt店舗From", "txt店舗To", "txt日付From"}
                frm.ActiveControl = TestHelper.fncBox(frm, strBox)
                TestHelper.subPump(100)
            Next
            Assert.That(TestHelper.fncBox(frm, "txt店舗From").Text & TestHelper.fncLabel(frm, "lbl店舗NmFrom") & "-" &
                        TestHelper.fncBox(frm, "txt店舗To").Text & TestHelper.fncLabel(frm, "lbl店舗NmTo"), [Is].EqualTo("2駅前店-4港店"))
        Finally
            TestHelper.subClose(frm)
        End Try
    End Sub

    <Test> Public Sub シフトで２段目のキーを表示する()
        Dim frm As mFrmMT2517 = TestHelper.fncStart()
        Try
            Dim btn As Button = frm.CntFP.Controls.OfType(Of Button)().First()
            subKey(frm, Keys.ShiftKey)
            Assert.That(btn.Text, Does.Contain("担当者"))
            ' Calling OnKeyUp for Shift returns the buttons to the first row of captions.
            frm.GetType().GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(Keys.ShiftKey)})
            Assert.That(btn.Text, Does.Contain("終了"))
        Finally
            TestHelper.subClose(frm)
        End Try
    End Sub

    <Test> Public Sub 設定のプリンターとF1の店舗範囲は次の起動に残る()
        Dim frm As mFrmMT2517 = TestHelper.fncStart()
        subType(frm, "txt店舗From", "2", "txt店舗To")
        subType(frm, "txt店舗To", "4", "txt店舗From")
        TestHelper.subOnModal("FrmMT2517_設定",
            Sub(f)
                Dim lst As ListBox = f.Controls.OfType(Of ListBox)().First()
                ' The printer name is added to the list by hand so the choice does not depend on
                ' which printers exist.
                lst.Items.Add("PDF")
                lst.SelectedItem = "PDF"
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End Sub)
        subKey(frm, Keys.ShiftKey)
        ' Shift is held first so that Shift+F5 reaches the second-row key that opens the settings
        ' dialog.
        subKey(frm, Keys.F5 Or Keys.Shift)
        Assert.That(gstrPrinterNm, [Is].EqualTo("PDF"))
        subKey(frm, Keys.F1)
        ' F1 closes and disposes the form, which writes the operator code to the settings file.
        Assert.That(frm.IsDisposed, [Is].True)
        Assert.That(IO.File.ReadAllText(TestHelper.strIniFile, Text.Encoding.GetEncoding("Shift_JIS")), Does.Contain("<Xml担当者>00001</Xml担当者>"))
        frm = TestHelper.fncStart()
        Try
            ' The range typed before F1 comes back after a restart, as does the printer chosen in
            ' settings.
            Assert.That(TestHelper.fncBox(frm, "txt店舗From").Text & "-" & TestHelper.fncBox(frm, "txt店舗To").Text, [Is].EqualTo("2-4"))
            Assert.That(gstrPrinterNm, [Is].EqualTo("PDF"))
        Finally
            TestHelper.subClose(frm)
        End Try
    End Sub
End Class
