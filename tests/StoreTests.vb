''' <summary>店舗範囲の入力、店舗検索、コンボ、担当者の変更</summary>
<TestFixture>
Public Class StoreTests
    Private mfrm As mFrmMT2517

    <SetUp> Public Sub subSetUp()
        TestHelper.subReset()
        TestHelper.fncExec("INSERT INTO M_TENPO VALUES (1, 1, '本店'), (1, 2, '駅前店'), (1, 3, '郊外店')")
        ' Operator 7 with password 1234 is what the password dialog checks when operator changes.
        TestHelper.fncExec("INSERT INTO M_TANTO VALUES (1, 7, '店長', 1234, 5)")
        mfrm = TestHelper.fncStart()
    End Sub

    <TearDown> Public Sub subTearDown()
        TestHelper.subClose(mfrm)
    End Sub

    <Test> Public Sub 店舗コードを入れると名称を表示し未登録なら空白()
        subType(mfrm, "txt店舗From", "2", "txt店舗To")
        Assert.That(TestHelper.fncLabel(mfrm, "lbl店舗NmFrom"), [Is].EqualTo("駅前店"))
        subType(mfrm, "txt店舗From", "9", "txt店舗To")
        ' Code 9 is not in M_TENPO, so the name label is cleared.
        Assert.That(TestHelper.fncLabel(mfrm, "lbl店舗NmFrom"), [Is].EqualTo(""))
    End Sub

    <Test> Public Sub 空にした店舗は初期値に戻りキーのF12はメッセージ17()
        Dim box As NnsTextBox.NnsTextBox = TestHelper.fncBox(mfrm, "txt店舗From")
        mfrm.ActiveControl = box
        box.Text = ""
        subKey(mfrm, Keys.F12)
        ' The emptied box falls back to 0, and F12 then reports an input error and does not
        ' aggregate.
        Assert.That(box.Text, [Is].EqualTo("0"))
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo("入力エラーが発生しています！"))
        Assert.That(CType(mfrm.Controls.Find("dgvTENPOData", True)(0), DataGridView).Visible, [Is].False)
    End Sub

    <Test> Public Sub 開始が終了より大きいとメッセージ16でF12はメッセージ17()
        subType(mfrm, "txt店舗From", "3", "txt店舗To")
        subType(mfrm, "txt店舗To", "2", "txt店舗From")
        ' A start of 3 above an end of 2 gives the range message when focus leaves the box; F12 is
        ' then refused.
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo("範囲の指定に誤りがあります。（開始＞終了）"))
        subKey(mfrm, Keys.F12)
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo("入力エラーが発生しています！"))
        Assert.That(CType(mfrm.Controls.Find("dgvTENPOData", True)(0), DataGridView).Visible, [Is].False)
    End Sub

    <Test> Public Sub Enterで開始を終了に写す()
        Dim box As NnsTextBox.NnsTextBox = TestHelper.fncBox(mfrm, "txt店舗From")
        mfrm.ActiveControl = box
        box.Text = "2"
        ' The key goes to the box itself, whose Enter handling copies the start code into the end
        ' box.
        subKey(box, Keys.Enter)
        Assert.That(TestHelper.fncBox(mfrm, "txt店舗To").Text, [Is].EqualTo("2"))
    End Sub

    <Test> Public Sub Homeキーの店舗検索で選んだコードと名称が入る()
        mfrm.ActiveControl = TestHelper.fncBox(mfrm, "txt店舗From")
        ' The search handler is queued before Home, because Home opens the modal search and blocks
        ' until it closes.
        subChoose(3)
        subKey(mfrm, Keys.Home)
        Assert.That(TestHelper.fncBox(mfrm, "txt店舗From").Text, [Is].EqualTo("3"))
        Assert.That(TestHelper.fncLabel(mfrm, "lbl店舗NmFrom"), [Is].EqualTo("郊外店"))
    End Sub

    <Test> Public Sub コンボで選んだ店舗のコードと名称が入る()
        Dim cbo As ComboBox = CType(mfrm.Controls.Find("cbo店舗From", True)(0), ComboBox)
        cbo.SelectedIndex = 1
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the protected
        ' method is invoked to act as a user pick; index 1 is store 2.
        cbo.GetType().GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cbo, {EventArgs.Empty})
        Assert.That(TestHelper.fncBox(mfrm, "txt店舗From").Text, [Is].EqualTo("2"))
        Assert.That(TestHelper.fncLabel(mfrm, "lbl店舗NmFrom"), [Is].EqualTo("駅前店"))
    End Sub

    <Test> Public Sub 担当者の変更は正しいパスワードでヘッダーに入る()
        subKey(mfrm, Keys.F12)
        subChoose(7)
        ' The search and password handlers are queued in the order the screens open: first choose
        ' operator 7, then enter 1234.
        subPassWord("1234")
        subKey(mfrm, Keys.ShiftKey)
        subKey(mfrm, Keys.F1 Or Keys.Shift)
        Assert.That(mfrm.CntHP.mcntHP_NAME(8), [Is].EqualTo("7"))
        Assert.That(mfrm.CntHP.mcntHP_NAME(9), [Is].EqualTo("店長"))
        ' The new operator is also kept in glngIni担当者, which CloseTests shows is written to the
        ' settings file on F1.
        Assert.That(glngIni担当者, [Is].EqualTo(7))
    End Sub


    <Test> Public Sub 担当者の変更は違うパスワードでメッセージ31となり元の担当者のまま()
        Dim lstMsg As List(Of String) = TestHelper.fncCatchMsgBox()
        TestHelper.subOnModal("mfrmMASTER_GET",
            Sub(f)
                subChoose(7)
                ' After a wrong password the search opens again; prcBefore queues a handler that
                ' closes it before OK is clicked, so the second modal does not block.
                subPassWord("9999", Sub() TestHelper.subOnModal("mfrmMASTER_GET", Sub(f2) f2.Close()))
            End Sub)
        mfrm.ActiveControl = TestHelper.fncBox(mfrm, "txt店舗From")
        subKey(mfrm, Keys.ShiftKey)
        subKey(mfrm, Keys.F1 Or Keys.Shift)
        Assert.That(lstMsg, [Is].EqualTo({"パスワードが違います。"}))
        ' The operator stays 1, and the header still shows 管理者.
        Assert.That(glngIni担当者, [Is].EqualTo(1))
        Assert.That(mfrm.CntHP.mcntHP_NAME(9), [Is].EqualTo("管理者"))
    End Sub
End Class
