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
            Assert.That(frm.CntHP.mcntHP_NAME(8), [Is].EqualTo("1"))
            Assert.That(frm.CntHP.mcntHP_NAME(9), [Is].EqualTo("管理者"))
            Assert.That(frm.CntFP.mcntFPstrB_NAME(12), [Is].EqualTo("実行"))
            Assert.That(IO.File.Exists(TestHelper.strDefFile), [Is].True)
        Finally
            TestHelper.subClose(frm)
        End Try
    End Sub
End Class
