''' <summary>
''' テストの準備：テスト用データベース mt2517_test を SQL ファイルから作り、テストフォルダの
''' 初期設定ファイルをそこへ向ける。各テストはプログラムと同じ手順で画面を開く。
''' </summary>
<SetUpFixture>
Public Class TestHelper
    ''' <summary>
    ''' The database name is appended per call: postgres for creating and dropping, mt2517_test for
    ''' everything else.
    ''' </summary>
    Private Const C_Server As String = "Host=127.0.0.1;Port=5432;Username=postgres;Database="
    Public Shared ReadOnly strIniFile As String = Application.StartupPath & "/INI/初期設定.xml"
    Public Shared ReadOnly strDefFile As String = Application.StartupPath & "/INI/MT2517_ﾘｱﾙ店舗別売上状況.xml"
    ''' <summary>
    ''' Settings file bytes with the database name redirected; captured once, then written back by
    ''' subReset and at the end of the run.
    ''' </summary>
    Private Shared mbytIni As Byte()

    <OneTimeSetUp>
    Public Sub subCreate_DB()
        ' Runs against the postgres database, because PostgreSQL cannot drop the database a
        ' session is connected to; FORCE ends other sessions still open on it.
        fncExecOn(C_Server & "postgres", "DROP DATABASE IF EXISTS mt2517_test WITH (FORCE)", {})
        fncExecOn(C_Server & "postgres", "CREATE DATABASE mt2517_test", {})
        ' The whole schema script goes through as one command text.
        fncExecOn(C_Server & "mt2517_test", IO.File.ReadAllText(Application.StartupPath & "/sql/mt2517.sql"), {})
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim strIni As String = IO.File.ReadAllText(strIniFile, sjis)
        ' \w+ stops at the first character that is not a word character, so only the database name
        ' after "Database=" is replaced, in every place it appears.
        strIni = Text.RegularExpressions.Regex.Replace(strIni, "Database=\w+", "Database=mt2517_test")
        mbytIni = sjis.GetBytes(strIni)
    End Sub

    ''' <summary>設定ファイルを戻す：一部のテストだけの実行でも、次の実行が変わった担当者から始まらない</summary>
    <OneTimeTearDown>
    Public Sub subRestore_Ini()
        IO.File.WriteAllBytes(strIniFile, mbytIni)
    End Sub

    ''' <summary>SQL を実行する（値は @p0, @p1 …）</summary>
    Public Shared Function fncExec(strSQL As String, ParamArray objPrm() As Object) As Integer
        Return fncExecOn(C_Server & "mt2517_test", strSQL, objPrm)
    End Function

    Private Shared Function fncExecOn(strCnn As String, strSQL As String, objPrm() As Object) As Integer
        Using cnn As New NpgsqlConnection(strCnn)
            cnn.Open()
            Using cmd As New NpgsqlCommand(strSQL, cnn)
                For intI As Integer = 0 To objPrm.Length - 1
                    cmd.Parameters.AddWithValue("p" & intI, objPrm(intI))
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, for reading back single values such as PRICE8.
    ''' </summary>
    Public Shared Function fncScalar(strSQL As String) As Object
        Using cnn As New NpgsqlConnection(C_Server & "mt2517_test")
            cnn.Open()
            Return New NpgsqlCommand(strSQL, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>データと設定ファイルを初期状態に戻す</summary>
    Public Shared Sub subReset()
        ' Clears sales, budgets and stores, clears the PRICE8 flag and leaves operator 1 as 管理者,
        ' which the header checks expect.
        fncExec("TRUNCATE T_URIAGE, T_YOSAN, M_TENPO; UPDATE M_SYSTEM SET PRICE8 = 0; DELETE FROM M_TANTO; INSERT INTO M_TANTO (KAISYA, TANTO_CD, TANTO_NM) VALUES (1, 1, '管理者')")
        IO.File.WriteAllBytes(strIniFile, mbytIni)
        ' With no definition file, the screen starts from its default range.
        IO.File.Delete(strDefFile)
    End Sub

    ''' <summary>プログラムの開始と同じく共通オブジェクトを作り、画面を開いて Shown まで進める</summary>
    Public Shared Function fncStart() As mFrmMT2517
        ' Every global is rebuilt as at program start, so dialogs and tables from the previous
        ' screen do not carry over.
        gobjCommDB = New clsCommDB
        gobjTenpo = New clsTenpo
        gobjtanto = New clsTanto
        gobjSystm = New clsSystem
        gobjSname = New clsSname
        gFrmMs_Get = New frmMASTER_GET.mfrmMASTER_GET
        gFrm集計合計 = New Frm集計合計
        gFrm集計明細 = New Frm集計明細
        gobjPassWord = New FrmPassWord
        gdtbMain = New DataTable
        gdtbTenpo = New DataTable
        gdtbSname = New DataTable
        gstrPrinterNm = ""
        Dim frm As New mFrmMT2517
        frm.Show()
        ' The pump lets Load and Shown and any work they queue finish before the test touches the
        ' form.
        subPump(300)
        Return frm
    End Function

    ''' <summary>画面を閉じる（F1 と同じ FormClosed を通す）</summary>
    Public Shared Sub subClose(frm As mFrmMT2517)
        ' F1 may already have closed and disposed the form.
        If Not frm.IsDisposed Then frm.Close()
        subPump(100)
    End Sub

    Public Shared Sub subPump(intMs As Integer)
        Dim dtEnd As Date = Now.AddMilliseconds(intMs)
        Do
            ' Keeps the UI thread processing messages, so form timers, including those from
            ' subOnModal, keep ticking while the test waits.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < dtEnd
    End Sub

    ''' <summary>次に開くモーダル画面 T（型名でも可）に対して一度だけ処理をする</summary>
    Public Shared Sub subOnModal(strType As String, prcAction As Action(Of Form))
        ' A Windows Forms timer also ticks inside a modal dialog's message loop, which is how the
        ' action runs while ShowDialog is blocking the code that opened it.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                ' Matches the first visible form whose type name equals strType; until one
                ' appears, the timer keeps polling every 50 ms.
                Dim frm As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = strType)
                If frm Is Nothing Then Exit Sub
                ' Stopped before the action, so the action runs once even if it opens another
                ' modal of the same type.
                tmr.Stop()
                prcAction(frm)
            End Sub
        tmr.Start()
    End Sub

    ''' <summary>次に出るメッセージボックスの文を返す箱を用意し、閉じる</summary>
    Public Shared Function fncCatchMsgBox() As List(Of String)
        Dim lst As New List(Of String)
        subOnModal("MessageBoxForm",
            Sub(frm)
                ' The text is read from the message box form's private msgbox_text field, then the
                ' box is closed so the code that showed it continues.
                lst.Add(CStr(frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)))
                frm.Close()
            End Sub)
        Return lst
    End Function

    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ptrName As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(ptrDisplay As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XInternAtom(ptrDisplay As IntPtr, strName As String, blnOnlyIfExists As Boolean) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XChangeProperty(ptrDisplay As IntPtr, ptrWindow As IntPtr, ptrProperty As IntPtr, ptrType As IntPtr, intFormat As Integer, intMode As Integer, ByRef ptrData As IntPtr, intCount As Integer) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XDeleteProperty(ptrDisplay As IntPtr, ptrWindow As IntPtr, ptrProperty As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ptrDisplay As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' ウィンドウマネージャーのように frm を作業中の窓（_NET_ACTIVE_WINDOW）にする。Nothing で消す。
    ''' Mono の Form.ActiveForm はこれを読むが、テストの Xvfb にはウィンドウマネージャーがない。
    ''' </summary>
    Public Shared Sub subSetActive(frm As Form)
        ' Opens its own display connection on each call and closes it afterward.
        Dim ptrDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim ptrAtom As IntPtr = XInternAtom(ptrDisplay, "_NET_ACTIVE_WINDOW", False)
        If frm Is Nothing Then
            XDeleteProperty(ptrDisplay, XDefaultRootWindow(ptrDisplay), ptrAtom)
        Else
            ' Replaces (mode 0) the root window's property with one 32-bit item, the form's window
            ' handle.
            XChangeProperty(ptrDisplay, XDefaultRootWindow(ptrDisplay), ptrAtom, New IntPtr(33), 32, 0, frm.Handle, 1) ' 33：XA_WINDOW
        End If
        ' XCloseDisplay flushes the queued property change to the X server.
        XCloseDisplay(ptrDisplay)
    End Sub

    Public Shared Function fncBox(frm As Form, strName As String) As NnsTextBox.NnsTextBox
        ' Searches nested containers; index 0 throws if the name is not found.
        Return CType(frm.Controls.Find(strName, True)(0), NnsTextBox.NnsTextBox)
    End Function

    Public Shared Function fncLabel(frm As Form, strName As String) As String
        Return frm.Controls.Find(strName, True)(0).Text
    End Function
End Class

''' <summary>画面操作の補助</summary>
Public Module TestKeys
    ''' <summary>キーを押したときと同じ KeyDown を起こす</summary>
    Public Sub subKey(ctl As Control, key As Keys)
        ' Invoking the protected OnKeyDown raises KeyDown on the control as a real key press
        ' would, then the pump lets any work it queues run.
        ctl.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(key)})
        TestHelper.subPump(100)
    End Sub

    ''' <summary>箱に入力してフォーカスを移す（LostFocus の処理を通す）</summary>
    Public Sub subType(frm As Form, strBox As String, strText As String, strNext As String)
        Dim box As NnsTextBox.NnsTextBox = TestHelper.fncBox(frm, strBox)
        ' The box is made active first, so that moving to strNext afterward is a real focus change
        ' and runs the box's leave handling.
        frm.ActiveControl = box
        TestHelper.subPump(50)
        box.Text = strText
        frm.ActiveControl = frm.Controls.Find(strNext, True)(0)
        TestHelper.subPump(100)
    End Sub

    ''' <summary>マスタ検索が開いたら、コード lngCD の行を選ぶ</summary>
    Public Sub subChoose(lngCD As Long)
        TestHelper.subOnModal("mfrmMASTER_GET",
            Sub(f)
                Dim dgv As DataGridView = f.Controls.OfType(Of DataGridView)().First()
                ' Makes the first cell of the row with code lngCD current, then calls the private
                ' subSelect, which returns that code and closes the search.
                dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) CLng(r.Cells("CD").Value) = lngCD).Cells(0)
                f.GetType().GetMethod("subSelect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            End Sub)
    End Sub

    ''' <summary>パスワード画面が開いたら（prcBefore を済ませてから）strPass を入れて OK を押す</summary>
    Public Sub subPassWord(strPass As String, Optional prcBefore As Action = Nothing)
        TestHelper.subOnModal("FrmPassWord",
            Sub(f)
                ' prcBefore runs first so that handlers for screens opened by the OK click are
                ' queued before the click blocks.
                If prcBefore IsNot Nothing Then prcBefore()
                f.Controls.OfType(Of NnsTextBox.NnsTextBox)().First().Text = strPass
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End Sub)
    End Sub
End Module
