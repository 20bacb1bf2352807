''' <summary>F12 実行・自動更新・F3 中止・日付入力</summary>
<TestFixture>
Public Class SalesTests
    Private mfrm As mFrmMT2517

    <SetUp> Public Sub subSetUp()
        TestHelper.subReset()
        ' Company 2's store 1 shares a store code with company 1's and must not be counted.
        TestHelper.fncExec("INSERT INTO M_TENPO VALUES (1, 1, '本店'), (1, 2, '駅前店'), (1, 3, '郊外店'), (2, 1, '他社店')")
        ' 当日 20261215：本店は２行に分かれる
        TestHelper.fncExec("INSERT INTO T_URIAGE VALUES (1, @p0, 1, 200, 1000, 80000), (1, @p0, 1, 100, 500, 40000), (1, @p0, 2, 50, 100, 20000), (2, @p0, 1, 9, 9, 9)", 20261215)
        ' Rows dated one day and seven days before the current day feed YUKEI and WUKEI.
        TestHelper.fncExec("INSERT INTO T_URIAGE VALUES (1, 20261214, 1, 1, 1, 90000), (1, 20261208, 1, 1, 1, 100000), (1, 20261208, 2, 1, 1, 15000)")
        ' Two budget rows for store 1 on the current day sum to 150,000; the 7 dated one day
        ' earlier is used only when that day is entered.
        TestHelper.fncExec("INSERT INTO T_YOSAN VALUES (1, 20261215, 1, 100000), (1, 20261215, 1, 50000), (1, 20261215, 2, 30000), (1, 20261214, 1, 7)")
        mfrm = TestHelper.fncStart()
        ' Sets the aggregation day; each test either runs with this day or types its own.
        TestHelper.fncBox(mfrm, "txt日付From").Text = "2026/12/15"
    End Sub

    <TearDown> Public Sub subTearDown()
        TestHelper.subClose(mfrm)
    End Sub

    Private Function fncGrid() As DataGridView
        Return CType(mfrm.Controls.Find("dgvTENPOData", True)(0), DataGridView)
    End Function

    Private Function fncRow(intTenpo As Integer) As DataGridViewRow
        ' First throws if no row has that store code, which fails the test just as an assert
        ' would.
        Return fncGrid().Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells("TENPO").Value) = intTenpo)
    End Function

    <Test> Public Sub F12で店舗別の表と合計を表示する()
        ' Store 1 worked: customers 200+100 = 300, items 1000+500 = 1500, sales 80000+40000 =
        ' 120000, giving 120000/300 = 400 per customer and 120000/1500 = 80 per item.
        subKey(mfrm, Keys.F12)
        Dim dgv As DataGridView = fncGrid()
        Assert.That(dgv.Visible, [Is].True)
        ' Only company 1's three stores appear, including store 3, which has no sales.
        Assert.That(dgv.Rows.Count, [Is].EqualTo(3))
        Dim row As DataGridViewRow = fncRow(1)
        Assert.That(row.Cells("TENPO_NM").Value, [Is].EqualTo("本店"))
        Assert.That(row.Cells("KYAKUSU").FormattedValue, [Is].EqualTo("300"))
        Assert.That(row.Cells("KOSU").FormattedValue, [Is].EqualTo("1,500"))
        Assert.That(row.Cells("URIAGE").FormattedValue, [Is].EqualTo("120,000"))
        Assert.That(row.Cells("KYAKUT").FormattedValue, [Is].EqualTo("400"))
        Assert.That(row.Cells("KOSUT").FormattedValue, [Is].EqualTo("80"))
        Assert.That(row.Cells("YOSAN").FormattedValue, [Is].EqualTo("150,000"))
        Assert.That(row.Cells("WUKEI").FormattedValue, [Is].EqualTo("100,000"))
        Assert.That(row.Cells("YUKEI").FormattedValue, [Is].EqualTo("90,000"))
        row = fncRow(3)
        ' Store 3 has no rows at all yet shows 0 in sales, per-customer value and budget; joined,
        ' these give "000".
        Assert.That(row.Cells("URIAGE").FormattedValue & row.Cells("KYAKUT").FormattedValue & row.Cells("YOSAN").FormattedValue, [Is].EqualTo("000"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblKYAKU"), [Is].EqualTo("350"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblKINGAKU"), [Is].EqualTo("140,000"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblKYAKUT"), [Is].EqualTo("400"))
        ' Totals: 120000+20000 = 140000 over 1500+100 = 1600 items is 87.5, shown as 88.
        Assert.That(TestHelper.fncLabel(mfrm, "lblKOSUT"), [Is].EqualTo("88"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblYOSAN"), [Is].EqualTo("180,000"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblWUKEI"), [Is].EqualTo("115,000"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblYUKEI"), [Is].EqualTo("90,000"))
        Assert.That(TestHelper.fncBox(mfrm, "txt店舗From").ReadOnly, [Is].True)
        ' After F12 the store box is locked and function key 5 is enabled.
        Assert.That(mfrm.CntFP.mcntFPintF_FUNC(5), [Is].True)
    End Sub

    <Test> Public Sub 自動更新は当日の売上だけを読み直す()
        subKey(mfrm, Keys.F12)
        ' One extra sale for the current day and one for the day before; only the first should be
        ' picked up by the refresh.
        TestHelper.fncExec("INSERT INTO T_URIAGE VALUES (1, 20261215, 1, 100, 500, 40000), (1, 20261214, 1, 1, 1, 5)")
        mfrm.GetType().GetMethod("Timer2_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mfrm, {Nothing, EventArgs.Empty})
        TestHelper.subPump(100)
        ' 120000+40000 = 160000 for store 1, and 140000+40000 = 180000 in all.
        Assert.That(fncRow(1).Cells("URIAGE").FormattedValue, [Is].EqualTo("160,000"))
        ' YUKEI stays at 90,000 even though a sale of 5 was added for the day before, showing that
        ' the refresh skips earlier days.
        Assert.That(fncRow(1).Cells("YUKEI").FormattedValue, [Is].EqualTo("90,000"))
        Assert.That(TestHelper.fncLabel(mfrm, "lblKINGAKU"), [Is].EqualTo("180,000"))
    End Sub

    <Test> Public Sub 再計算フラグで５秒以内に更新しフラグを戻す()
        subKey(mfrm, Keys.F12)
        TestHelper.fncExec("INSERT INTO T_URIAGE VALUES (1, 20261215, 2, 1, 1, 1000)")
        ' Setting PRICE8 to 1 asks the running screen to recalculate; the 6 s pump gives the
        ' screen's check time to run.
        TestHelper.fncExec("UPDATE M_SYSTEM SET PRICE8 = 1")
        TestHelper.subPump(6000)
        ' Store 2 goes from 20000 to 20000+1000 = 21000, and the flag is cleared back to 0
        ' afterward.
        Assert.That(fncRow(2).Cells("URIAGE").FormattedValue, [Is].EqualTo("21,000"))
        Assert.That(CDec(TestHelper.fncScalar("SELECT PRICE8 FROM M_SYSTEM WHERE KAISYA = 1")), [Is].EqualTo(0D))
    End Sub

    <Test> Public Sub F3で検索前の状態に戻る()
        subKey(mfrm, Keys.F12)
        subKey(mfrm, Keys.F3)
        ' F3 hides the grid, clears the totals, unlocks the range and disables function key 5.
        Assert.That(fncGrid().Visible, [Is].False)
        Assert.That(TestHelper.fncLabel(mfrm, "lblKINGAKU"), [Is].EqualTo(""))
        Assert.That(TestHelper.fncBox(mfrm, "txt店舗From").ReadOnly, [Is].False)
        Assert.That(mfrm.CntFP.mcntFPintF_FUNC(5), [Is].False)
    End Sub

    <Test> Public Sub 入力した日付で集計する()
        ' Eight digits typed into the date box come back formatted with slashes once focus leaves
        ' it.
        subType(mfrm, "txt日付From", "20261214", "txt店舗From")
        subKey(mfrm, Keys.F12)
        Assert.That(TestHelper.fncBox(mfrm, "txt日付From").Text, [Is].EqualTo("2026/12/14"))
        Assert.That(fncRow(1).Cells("URIAGE").FormattedValue, [Is].EqualTo("90,000"))
        ' Budget 7 is the single budget row for the day before, so the budget follows the entered
        ' day too.
        Assert.That(fncRow(1).Cells("YOSAN").FormattedValue, [Is].EqualTo("7"))
    End Sub

    <Test> Public Sub 誤った日付も空の日付もキーのF12で日付のメッセージとなり集計しない()
        Dim box As NnsTextBox.NnsTextBox = TestHelper.fncBox(mfrm, "txt日付From")
        For Each strDate As String In {"20261399", ""}
            ' The date box is made active so that F12 validates it, as when the key is pressed
            ' while typing.
            mfrm.ActiveControl = box
            box.Text = strDate
            Dim lstMsg As List(Of String) = TestHelper.fncCatchMsgBox()
            subKey(mfrm, Keys.F12)
            Assert.That(lstMsg, [Is].EqualTo({"入力は 日付 です。"}), strDate)
            Assert.That(fncGrid().Visible, [Is].False)
            Assert.That(box.ReadOnly, [Is].False)
        Next
        ' A valid day is left in the box so that closing the form passes the date check.
        box.Text = "20261215" ' 閉じるときの日付のチェックを通す
    End Sub

    <Test> Public Sub 店舗のない範囲はメッセージ15()
        Dim lstMsg As List(Of String) = TestHelper.fncCatchMsgBox()
        ' Both bounds lie above every stored code, so the range matches no store.
        subType(mfrm, "txt店舗From", "5", "txt店舗To")
        subType(mfrm, "txt店舗To", "9", "txt店舗From")
        subKey(mfrm, Keys.F12)
        Assert.That(lstMsg, [Is].EqualTo({"該当するデータがありません。"}))
        Assert.That(fncGrid().Visible, [Is].False)
    End Sub
End Class
