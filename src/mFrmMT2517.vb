' Shows a live store-by-store sales board. At start-up the form reads common settings, opens the
' database and loads its screen layout from an XML definition file, writing a default file first
' when none exists. When F12 is pressed, FncGet_Exec drives the shared aggregation forms gFrm集計合計
' and gFrm集計明細 as minimized modal dialogs and merges their output rows into gdtbMain, keyed by
' store code. Previous-week sales, previous-day sales and budget are loaded once after each reset
' (gintMode 0); today's sales are loaded on every pass, and two timers repeat the pass once
' blnSyoriGo is set. Staff login, the Home-key master lookup and the store text boxes coordinate
' through mblnChk_Cancel, mblnERR_On, mintHomeFlag and mstrCd/mstrNm, and on close the store range
' in use is written back to the XML file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports System.Xml.Serialization
Public Class mFrmMT2517
    Inherits System.Windows.Forms.Form

#Region "定数定義 Frmメニュー"
    ''' <summary>
    ''' Indexes into the F-key panel arrays. Indexes 1 to 12 match the physical keys F1 to F12,
    ''' because KeyDown passes KeyCode - F1 + 1. F5 and F6 also act as display codes: in this form,
    ''' every cntsubFP_Disp(F印刷) call follows a status-message change and every cntsubFP_Disp(F即印刷)
    ''' call follows a progress-bar change.
    ''' </summary>
    Private Const F終了 As Integer = 1 '  F1
    Private Const F中止 As Integer = 3 '  F3
    Private Const F印刷 As Integer = 5 '  F5
    Private Const F即印刷 As Integer = 6 '  F6
    Private Const FＰＤＦ As Integer = 7 '  F7
    Private Const FＣＳＶ As Integer = 8 '  F8
    Private Const F実行 As Integer = 12 '  F12
    ''' <summary>
    ''' Indexes 13 and 17 lie past F12 and are labelled "F1 " and "F5 " in Shown. They open the
    ''' staff lookup and the settings dialog.
    ''' </summary>
    Private Const F担当 As Integer = 13
    Private Const F設定 As Integer = 17

    ''' <summary>
    ''' Horizontal offsets added to an item's PosX from the screen definition. For the store item
    ''' with the default PosX of 20, the From box lands at 172, the から label at 375, the To box at
    ''' 407, the From combo at 355 and the To combo at 590.
    ''' </summary>
    Private Const C_Left_A As Integer = 152
    Private Const C_Left_B As Integer = 355
    Private Const C_Left_C As Integer = 387
    Private Const C_Left_D As Integer = 695
    Private Const C_Left_E As Integer = 335
    Private Const C_Left_F As Integer = 570

    ''' <summary>
    ''' C_Top_A puts the store name and note labels one row below the input line (PosY + 34). The
    ''' input controls themselves are placed at PosY + 6.
    ''' </summary>
    Private Const C_Top_A As Integer = 34
    Private Const C_Top_B As Integer = 6

    '画面項目 インデックス
    Private Const C_日付 As Integer = 1
    ''' <summary>
    ''' Item indexes into gudt項目Data. Each one equals the slot that subXml_to_項目Data fills from the
    ''' matching XML line, so 1 is the date line and C_店舗 = 3 is the store line.
    ''' </summary>
    Private Const C_時間 As Integer = 2
    Private Const C_店舗 As Integer = 3
    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_クラス As Integer = 9
    Private Const C_商品 As Integer = 10
    Private Const C_担当 As Integer = 11
    Private Const C_顧客 As Integer = 12
    Private Const C_客層 As Integer = 13
    Private Const C_酒級 As Integer = 14
    Private Const C_レジ番号 As Integer = 15
    Private Const C_棚番号 As Integer = 16
    Private Const C_端末番号 As Integer = 17
    Private Const C_区分 As Integer = 18
    Private Const C_振替区分 As Integer = 19
    Private Const C_伝票番号 As Integer = 20
    Private Const C_特売 As Integer = 21
    Private Const C_委託 As Integer = 22
    Private Const C_移動先店舗 As Integer = 23
    Private Const C_年月 As Integer = 24
    Private Const C_伝票日付 As Integer = 25
    Private Const C_入荷日付 As Integer = 26
    Private Const C_発注日付 As Integer = 27
    Private Const C_ダミー1 As Integer = 28
    Private Const C_ダミー2 As Integer = 29
    Private Const C_ダミー3 As Integer = 30

    '帳票ヘッダー項目 インデックス
    Private Const C_基本 As Integer = 0
    Private Const C_バラ As Integer = 1

    '単品一覧表示 売上
    Private Const C_仕入_T As Integer = 36
    Private Const C_売上_T As Integer = 34
    Private Const C_移動_T As Integer = 38
    Private Const C_発注_T As Integer = 33
    Private Const C_棚卸_T As Integer = 39

    'カレンダー、コンボボックス
    Private Const C_CalendarX_From As Integer = 275
    Private Const C_CalendarX_To As Integer = 808
    Private Const C_CalendarWidth As Integer = 136
    Private Const C_CalendarHeight As Integer = 145
    ''' <summary>
    ''' Combo bounds while its list is open: 355 - 182 = 173 and 590 - 182 = 408, with width 200, so
    ''' the list widens leftwards to show store names. The _Min values (X 355 and 590, width 20) are
    ''' the closed size that DropDownClosed restores.
    ''' </summary>
    Private Const C_ComboBoxX_From As Integer = 355 - 182
    Private Const C_ComboBoxX_To As Integer = 590 - 182
    Private Const C_ComboBoxX_From_Min As Integer = 355
    Private Const C_ComboBoxX_To_Min As Integer = 590
    Private Const C_ComboBoxWidth As Integer = 200
    Private Const C_ComboBoxWidth_Min As Integer = 20
    Private Const C_ComboBoxHeight As Integer = 20

#End Region

    Public mbln有効(60) As Boolean
    Private mtxtTenpo(45) As System.Windows.Forms.TextBox
    Private mtxtKOSU(45) As System.Windows.Forms.TextBox
    Private mlblNAME(45) As Windows.Forms.Label
    Private mtxtKyaku(45) As System.Windows.Forms.TextBox
    Private mtxtKingaku(45) As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Half of this value, 30, is the upper bound of the layout loop in sub画面項目セット処理.
    ''' </summary>
    Private mintMax_項目 As Integer = 60

    ''' <summary>
    ''' This path is relative to the startup folder. subXml_画面定義_Read prefixes gstrAPL_PATH and
    ''' keeps the full path in mstrXml画面定義_File, which FormClosed reuses when writing.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\MT2517_ﾘｱﾙ店舗別売上状況.xml"
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' The definition file is read and written in Shift_JIS, both at start-up and on FormClosed.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Public mXml画面定義 As XmlData = Nothing
    Private serializer As XmlSerializer = New XmlSerializer(GetType(XmlData))

    Private cntTextBox(mintMax_項目) As System.Windows.Forms.TextBox

    ''' <summary>
    ''' This form's own copy of the F-key enable flags, indexed like the panel's arrays. Code
    ''' changes entries here, and subFkey_Function then pushes the whole array to CntFP.
    ''' </summary>
    Dim Fkey(cntFkeyPanel.cntFkeyPanel.C_MAX) As Boolean 'F-KEY 更新用

    ''' <summary>
    ''' True while validation should be skipped: while a lookup dialog is open, after a mouse F-key
    ''' click with an error pending, or after a store box has ended in error. The store-box
    ''' LostFocus handlers and subTANTO_Get test this flag and then reset it.
    ''' </summary>
    Private mblnChk_Cancel As Boolean
    ''' <summary>
    ''' Set True at the start of subTANTO_Get and by failed store-box checks. It is cleared by
    ''' subTANTO_OK or by a clean LostFocus, and F12 refuses to run while it is True.
    ''' </summary>
    Private mblnERR_On As Boolean '入力誤り時、TRUE
    Private mblnFButton_On As Boolean 'TRUEでＦボタンOn

    Private mconCONTROL As System.Windows.Forms.Control = New Control

    Private mstrSQL, mstrSQL_Main, mstrSQL_Where, mstrSQL_Order As String
    ''' <summary>
    ''' Code and name chosen in the master lookup, formatted per master in subHome_Key_Down and
    ''' copied into a store box by that box's LostFocus handler.
    ''' </summary>
    Private mstrCd As String
    Private mstrNm As String

    ''' <summary>
    ''' Reset to 0 whenever an aggregation pass returns False.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0               '全件カウント用
    Private mdecRec_Cnt_M As Decimal = 0             '全件カウント用
    Private mdecRec_Cnt_T As Decimal = 0             '全件カウント用

    ''' <summary>
    ''' Set to 1 by subHome_Key_Down after a confirmed lookup for a non-staff item. The next
    ''' store-box LostFocus consumes it and sets it back to 0.
    ''' </summary>
    Private mintHomeFlag As Integer = 0 '0:HOME無し　１：HOME有り

    '　※５．１０シェア画面
    Private mTxtBox As NnsTextBox.NnsTextBox
    ''' <summary>
    ''' Tag of the control that was active when the last Home-key, double-click or label-click
    ''' lookup started.
    ''' </summary>
    Private mintTag As Integer

    '
    Dim mintTENPO As Integer


    '========================================================
    'ｵﾌﾞｼﾞｪｸﾄ初期化
    '========================================================
#Region "frmメニュー Load処理"
    ''' <summary>
    ''' The order of start-up steps matters. Common start and DB open must succeed, or the
    ''' application stops. The shared connection is then handed to each helper object before any of
    ''' them queries, and settings are copied from Xml初期設定 into globals. The screen definition must
    ''' load before the store table, the layout and the combo binding, because the layout reads
    ''' gudt項目Data and the combos bind to gdtbTenpo.
    ''' </summary>
    Private Sub mFrmMT2517_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gstrVER = "Ver " & Me.ProductVersion

        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath

        ' 初期処理
        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' End stops the application at once, so no later start-up step runs on either failure
        ' path.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
            Exit Sub
        End If

        If gobjCommDB.pfcDBOpen = False Then
            MsgBox("データベースに接続できませんでした。強制終了いたします。")
            End
            Exit Sub
        End If

        '共通から各クラスにコネクションセット
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjtanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        '汎用テーブル検索用
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        '汎用ヘルプ起動用
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate

        gFrm集計合計.gcnnMate = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate

        gobjTenpo.mobjcommDB = gobjCommDB
        gobjtanto.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        '汎用テーブル検索用
        gobjSname.mobjcommDB = gobjCommDB

        ' Fetches the database date and time. The date becomes the default aggregation date shown
        ' in txt日付From.
        gobjCommDB.pfcGetSysdate()

        gintSTART_Date = gobjCommDB.mintSYSDATE '集計日
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time '集計時刻

        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        '画面変更Xml定義ファイル読み込み処理
        subXml_画面定義_Read()

        ' gdtbTenpo must exist before layout, because sub画面項目セット処理 looks up store names in it and
        ' the combos bind to it.
        subGetTenpoNM()
        subGetSNAME_MF()

        ' Lays out the date, time and store controls from gudt項目Data. It runs again after each
        ' successful staff check.
        sub画面項目セット処理()

        '　画面初期化
        subコンボボックスデータ設定()

    End Sub
#End Region

#Region "Frmメニュー フォームクローズ"
    ''' <summary>
    ''' Saves the current store range into the definition file so the next start opens with it
    ''' (subXml_to_項目Data copies Xml店舗S/E into the store item's initial values); for example, a From
    ''' box of 7 is saved as "00007". Staff code, staff level and the CSV path are then written to
    ''' common settings before psb共通終了 runs and the shared connection is closed. Both store boxes
    ''' must hold numbers here, since CInt converts them directly.
    ''' </summary>
    Private Sub mFrmMT2517_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        mXml画面定義.Xml店舗S = VB.Format(CInt(txt店舗From.Text), "00000")
        mXml画面定義.Xml店舗E = VB.Format(CInt(txt店舗To.Text), "00000")

        Dim writer As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(writer, mXml画面定義)
        writer.Close()

        gobjCommDB.Xml初期設定.Xml担当者 = VB.Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = VB.Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        gobjCommDB.psb共通終了()


        gobjCommDB.mcnnMate.Close()

        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjtanto = Nothing
        gobjSystm = Nothing
        gFrmMs_Get = Nothing
        gFrm集計合計 = Nothing
        gFrm集計明細 = Nothing

    End Sub
#End Region

#Region "Shownイベント"
    ''' <summary>
    ''' Builds the header and the F-key panel, the result table and the initial screen, then forces
    ''' a staff login. subTANTO_Get runs once, and the loop repeats it while the header staff code
    ''' is 0 or less; each failed check reopens the staff lookup. gintMode 0 makes the first F12
    ''' pass perform the full aggregation.
    ''' </summary>
    Private Sub FrmMT2517_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intI As Integer ' 配列のカウンタ

        ' The window caption is the program id followed by the header title with full-width and
        ' half-width spaces removed.
        Me.Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        'ヘッダー
        CntHP.mcntHP_NAME(0) = gHeaderTitle
        CntHP.mcntHP_NAME(1) = gstrIni名称 ' 店舗名(ヘッダー用）
        CntHP.mcntHP_NAME(2) = gstrVER ' プログラムのバージョン
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = VB.Format(gintIni店舗, "####0")
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = VB.Format(gintIni端末, "####0")
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = VB.Format(glngIni担当者, "####0")
        CntHP.mcntHP_Disp()

        ' 初期値セット
        CntFP.mcntFPintF_FUNC(0) = True
        ' Exit, cancel and run start enabled here. sub画面初期化 later turns on staff and settings,
        ' while print, quick print and PDF stay off until a pass finds rows.
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
        CntFP.mcntFPcolBColor(F中止) = System.Drawing.Color.LightPink
        CntFP.mcntFPcolFColor(F終了) = System.Drawing.Color.Black
        CntFP.mcntFPcolFColor(F中止) = System.Drawing.Color.Red

        CntFP.mcntFPintF_FUNC(F印刷) = False
        CntFP.mcntFPstrL_NAME(F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(F印刷) = "表示"
        CntFP.mcntFPcolBColor(F印刷) = gcolB表示
        CntFP.mcntFPcolFColor(F印刷) = gcolF表示

        CntFP.mcntFPintF_FUNC(F即印刷) = False
        CntFP.mcntFPstrL_NAME(F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(F即印刷) = "即印字"
        CntFP.mcntFPcolBColor(F即印刷) = gcolB即印字
        CntFP.mcntFPcolFColor(F即印刷) = gcolF即印字

        CntFP.mcntFPintF_FUNC(FＰＤＦ) = False
        CntFP.mcntFPstrL_NAME(FＰＤＦ) = "F7"
        CntFP.mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(FＰＤＦ) = gcolBＰＤＦ
        CntFP.mcntFPcolFColor(FＰＤＦ) = gcolFＰＤＦ

        CntFP.mcntFPintF_FUNC(FＣＳＶ) = False
        CntFP.mcntFPstrL_NAME(FＣＳＶ) = "F8"
        CntFP.mcntFPstrB_NAME(FＣＳＶ) = "ＣＳＶ"
        CntFP.mcntFPcolBColor(FＣＳＶ) = gcolBＣＳＶ
        CntFP.mcntFPcolFColor(FＣＳＶ) = gcolFＣＳＶ

        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = System.Drawing.Color.White
        CntFP.mcntFPcolFColor(F実行) = System.Drawing.Color.Black

        ' Staff and settings are indexes 13 and 17, labelled "F1 " and "F5 " with a trailing
        ' space. They start disabled and are switched on by sub画面初期化.
        CntFP.mcntFPintF_FUNC(F担当) = False
        CntFP.mcntFPstrL_NAME(F担当) = "F1 "
        CntFP.mcntFPstrB_NAME(F担当) = "担当者"
        CntFP.mcntFPcolBColor(F担当) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(F担当) = System.Drawing.Color.Black

        CntFP.mcntFPintF_FUNC(F設定) = False
        CntFP.mcntFPstrL_NAME(F設定) = "F5 "
        CntFP.mcntFPstrB_NAME(F設定) = "設定"
        CntFP.mcntFPcolBColor(F設定) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(F設定) = System.Drawing.Color.Black

        '=================================================
        'メニューボタンの状態を自分のウィンドウのFkey_Indexにコピーする
        For intI = 1 To cntFkeyPanel.cntFkeyPanel.C_MAX
            ' Seeds Fkey from the panel so that later subFkey_Function calls start from these
            ' defaults.
            Fkey(intI) = CntFP.mcntFPintF_FUNC(intI)
        Next
        'ＣＮＴＦＰ設定
        CntFP.cntsubFP_Disp(1)

        ' Must run only once: it adds columns to gdtbMain, and adding a column with the same name
        ' again raises an exception.
        subMainDataTable_Set()

        subTxt_Lbl_Set()

        '画面初期化
        sub画面初期化()

        mblnChk_Cancel = False

        ' The first check uses the stored staff code without a password step. On failure,
        ' subTANTO_Get itself reopens the lookup, and the loop below keeps calling it while the
        ' header still shows a code of 0 or less.
        subTANTO_Get(False)
        CntHP.mcntHP_NAME(8) = VB.Format(glngIni担当者, "#0")
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            subTANTO_Get(False)
        Loop

        ' blnFirstSyori and gintMode 0 mark that no aggregation has run yet.
        blnFirstSyori = True
        gintMode = 0
        CntHP.mcntHP_Disp()
    End Sub
#End Region

#Region "コントロールテキスト"
    Private Sub subTxt_Lbl_Set()
    End Sub
#End Region

#Region "Fkeyセット処理"
    ''' <summary>
    ''' Copies Fkey into the panel's enable flags for indexes 1 to C_MAX and redraws the panel in
    ''' display 1. Call it after any change to Fkey, or the panel keeps showing the old states.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim intI As Integer

        'Fkeyセット
        '=================================================
        'メニューボタンの状態を自分のウィンドウのFkey_Indexにコピーする
        For intI = 1 To cntFkeyPanel.cntFkeyPanel.C_MAX
            CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
        Next
        'ＣＮＴＦＰ設定
        CntFP.cntsubFP_Disp(1)
    End Sub
#End Region

#Region "フォーカス取得"
    Private Sub subTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intTag As Integer '各テキストボックスに対応するタグ番号

        intTag = CInt(CType(sender, System.Windows.Forms.TextBox).Tag)
    End Sub
#End Region

#Region "フォーカス設定解除"
    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        '入力チェックを行うのに必要
        mconCONTROL = Me.ActiveControl
    End Sub
#End Region

#Region "キーダウン"
    ''' <summary>
    ''' Shift switches the panel to display 2 until KeyUp restores display 1. F1 to F24 are passed
    ''' to the panel as 1 to 24 (F12 gives 12), and Home opens the lookup for the active control.
    ''' </summary>
    Private Sub FrmMT2517_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'KeyCodeイベント
        If e.KeyCode = Keys.ShiftKey Then
            'シフトキー処理
            CntFP.cntsubFP_Disp(2)
        ElseIf ((Keys.F1 <= e.KeyCode) And (e.KeyCode <= Keys.F24)) Then
            '（ファンクションキー処理 操作指示書　P.40 参照）
            'Ｆキー処理
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        ElseIf (e.KeyCode = Keys.Home) Then
            '（ヘルプキー処理 操作指示書　P.41 参照）
            'ヘルプキー処理
            subタグ処理()
        End If
    End Sub
#End Region

#Region "キーアップイベント"
    Private Sub FrmMT2517_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.ShiftKey Then
            'シフトキュー解放
            '（シフトキー解除処理 操作手順書　P.39 参照）
            CntFP.cntsubFP_Disp(1)
        End If
        ' Marks every key-up as handled, not only Shift.
        e.Handled = True
    End Sub
#End Region

#Region "検索処理"
    ''' <summary>
    ''' A False result only resets the record count; the screen keeps its previous contents.
    ''' </summary>
    Private Sub subSearch_Syori()
        If Me.FncGet_Exec = True Then
            subChangeState(1) 'データ表示
        Else
            mdecRec_Cnt = 0
        End If
    End Sub
#End Region

#Region "PDFファイル出力"
    ''' <summary>
    ''' Sets up the common write dialog for a PDF named after the header title and program id, runs
    ''' it, and posts a status message for the result: 0 gives message 29, 1 gives 21, 2 gives 23
    ''' and any other value gives 20. The F7 handler goes on to print only when the returned status
    ''' is 0.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()

        Select Case gobjCommDB.mintCSV_Write_Status
            Case 0
                With gobjCommDB
                    If .FncGET_MSG(29, 29) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                'ステータスバーに文字列を出力
                CntFP.cntsubFP_Disp(F印刷)
            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(F印刷)
                End With
            Case 2
                With gobjCommDB
                    If .FncGET_MSG(23, 23) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(F印刷)
                End With
            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(F印刷)
                End With
        End Select


        Return gobjCommDB.mintCSV_Write_Status
    End Function
#End Region


#Region "状態遷移"
    '******************************************************************************
    '機能　 ： 画面表示状態変更
    '　　　　  （シーケンス制御仕様書　３．１参照）
    '備考　 ：
    '******************************************************************************
    Private Sub subChangeState(ByVal Mode As Integer)
    End Sub
#End Region
    ''' <summary>
    ''' Validates the staff code currently in header slot 8 against the staff master for the
    ''' configured company. With blnCheck False a valid code is accepted at once; with blnCheck
    ''' True, a staff record with a nonzero password must also match the password dialog. Any
    ''' failure leaves mblnERR_On True and reopens the staff lookup, which may call back into this
    ''' method. When mblnChk_Cancel is already set, the check is skipped and the flag is cleared at
    ''' the end.
    ''' </summary>
    Private Sub subTANTO_Get(blnCheck As Boolean)
        Dim lngTantoCD As Long

        mblnERR_On = True
        If mblnChk_Cancel = False Then
            '担当者コードセット
            lngTantoCD = (CntHP.mcntHP_NAME(8))


            Dim blnCHK As Boolean = False
            gobjtanto.mintKAISYA = gintIni会社
            gobjtanto.mlngCD = lngTantoCD
            blnCHK = gobjtanto.fncTANTO_Check

            If blnCHK = True Then

                If blnCheck = False Then
                    subTANTO_OK(lngTantoCD)
                Else
                    ' A stored password of 0 skips the password dialog.
                    If gobjtanto.mintPassWord = 0 Then
                        subTANTO_OK(lngTantoCD)
                    Else

                        gobjPassWord.ShowDialog()

                        If gobjtanto.mintPassWord = gobjPassWord.mintPassWord Then
                            subTANTO_OK(lngTantoCD)
                        Else
                            With gobjCommDB
                                If .FncGET_MSG(31, 31) = True Then
                                    MsgBox(.mstrMsg_1)
                                End If
                            End With
                            mblnERR_On = True
                            subHome_Key_Down(0)
                        End If

                    End If
                End If
            Else
                With gobjCommDB
                    If .FncGET_MSG(87, 87) = True Then
                        ' The error text replaces the staff name in the header instead of
                        ' appearing in a message box.
                        CntHP.mcntHP_NAME(9) = .mstrMsg_1
                    End If
                End With
                mblnERR_On = True
                subHome_Key_Down(0)
            End If

        End If
        CntHP.mcntHP_Disp()
        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Records the accepted staff code and name in the header and in the globals that FormClosed
    ''' saves, clears the error flag and reapplies the screen layout.
    ''' </summary>
    Private Sub subTANTO_OK(lngTANTO As Long)

        CntHP.mcntHP_NAME(8) = VB.Format(lngTANTO, "#0")
        CntHP.mcntHP_NAME(9) = gobjtanto.mstrTANTO_Name

        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjtanto.mintLevel

        mblnERR_On = False

        sub画面項目セット処理()

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Active only after F12 has set blnSyoriGo. Each tick reads the system record for the
    ''' configured company; when PRICE8 is 1, it sets mbln有効(C_PRICE8), writes PRICE8 back as 0 and
    ''' reruns the aggregation, so each raising of the flag produces one refresh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If blnSyoriGo = True Then

            With gobjSystm
                .subシステム_Clear_All()

                .mudtSYSTM(0).mintKAISYA = gintIni会社
                .fncシステム_get()

                If .mudtSYSTM(0).mdecPRICE8 = 1 Then 'システム再計算フラグ
                    .mbln有効(clsSystem.C_PRICE8) = True
                    .mudtSYSTM(0).mdecPRICE8 = 0
                    .fncシステム_変更()


                    If Me.FncGet_Exec = True Then
                        subChangeState(1) 'データ表示
                    Else
                        mdecRec_Cnt = 0
                    End If

                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Reruns the aggregation on every tick once F12 has set blnSyoriGo; sub画面初期化 clears that flag,
    ''' which stops these refreshes.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If blnSyoriGo = True Then
            If Me.FncGet_Exec = True Then
                subChangeState(1) 'データ表示
            Else
                mdecRec_Cnt = 0
            End If
        End If

    End Sub

    Private Sub lblKOSU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblKOSU.Click

    End Sub

    Private Sub lblYUKEI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblYUKEI.Click

    End Sub

#Region "画面定義XML"
    ''' <summary>
    ''' Loads the layout definition into mXml画面定義 and expands it into gudt項目Data. A missing file is
    ''' first created with defaults. A file that fails to deserialize or convert shows message 90
    ''' and closes the form.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim reader As System.IO.StreamReader
        Dim ex As System.Exception

        ' The full path is kept in a field because FormClosed writes the file back to it.
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If System.IO.File.Exists(mstrXml画面定義_File) Then
            reader = New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                Me.mXml画面定義 = CType(serializer.Deserialize(reader), XmlData)
                reader.Close()

                subXml_to_項目Data()
            Catch ex
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                reader.Close()
                Close()
            End Try
        Else
            subXML_NoFile()
            subXml_to_項目Data()
        End If

    End Sub

    ''' <summary>
    ''' Fills every definition line with defaults and writes them to disk. Each item line is a comma
    ''' list whose columns are named by the Xml名称 line: position 0 is a placeholder, followed by
    ''' Name, Flag, Key, PosX, PosY, Index, TabStop, Home, Order, Note flag, Note text, ToTxtFlag,
    ''' InitFrom, InitTo, NnsMaxByte, CopyFlag, Memo1 and Memo2. subXml_to_項目Data does not read
    ''' Xml名称 itself.
    ''' </summary>
    Private Sub subXML_NoFile()

        mXml画面定義.Xml名称 = "Dummy,Name        ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents              ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             , "
        ' Title line: Home 14 makes tag 0 open the staff lookup, and Memo1 becomes the header
        ' title after RTrim.
        mXml画面定義.Xmlタイトル = "Dummy,              ,0000,000,0000,0000,0000,0000,0014,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000000,リアル店舗別売上状況                                         ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,集計日付 :        ,0001,001,0650,0100,0000,0000,0099,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000008,00000000,日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml時間 = "Dummy,集計時間 :        ,0001,002,0650,0125,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000004,00000000,時間を設定してください。                                   ,                  ,"
        ' Store item: shown (Flag 1) at PosX 20 and PosY 100, tab index 1, lookup master 3,
        ' separate From/To boxes (ToTxtFlag 1), range 0 to 99999, at most 5 characters, and
        ' CopyFlag 1 so that Enter or Home copies From into To.
        mXml画面定義.Xml店舗 = "Dummy,店舗*:            ,0001,003,0020,0100,0001,0001,0003,00000,0000,                          ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:        ,0000,004,0000,0000,0000,0000,0007,00000,0000,                          ,000000000,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:            ,0000,005,0000,0000,0000,0000,0006,00000,0000,                          ,000000000,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*:            ,0000,006,0220,0280,0000,0000,0005,00000,0000,                          ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入 = "Dummy,仕入先*:          ,0000,007,0270,0220,0000,0000,0008,00000,0000,                          ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入を設定してください。　０－９９９９９９                 ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー*:    ,0000,008,0220,0220,0000,0000,0009,00000,0000,                          ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:        ,0000,009,0000,0000,0000,0000,0023,00000,0000,                          ,000000000,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:            ,0000,010,0000,0000,0000,0000,0010,00000,0000,                          ,000000000,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９９９９９   ,                  ,"
        mXml画面定義.Xml担当 = "Dummy,担当者*:          ,0000,011,0000,0000,0000,0000,0014,00000,0000,                          ,000000000,0000000000000,0000000099999,0000000005,00000001,担当を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml顧客 = "Dummy,顧客*:            ,0000,012,0000,0000,0000,0000,0022,00000,0000,                          ,000000001,0000000000000,9999999999999,0000000013,00000001,顧客を設定してください。　０－９９９９９９９９９９９９９   ,                  ,"
        mXml画面定義.Xml客層 = "Dummy,客層 :            ,0000,013,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000999,0000000003,00000001,客層を設定してください。                                   ,                  ,"
        mXml画面定義.Xml酒級 = "Dummy,酒級 :            ,0000,014,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000099,0000000002,00000001,酒級を設定してください。                                   ,                  ,"
        mXml画面定義.Xmlレジ番号 = "Dummy,レジ番号*:    ,0000,015,0000,0000,0000,0000,0004,00000,0000,                          ,000000000,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９                 ,                  ,"
        mXml画面定義.Xml棚番号 = "Dummy,棚番号 :        ,0000,016,0220,0340,0000,0000,0000,00000,0000,                          ,000000001,0000000000000,0000099999999,0000000008,00000001,棚番号を設定してください。　０－９９９９９９９９           ,                  ,"
        mXml画面定義.Xml端末番号 = "Dummy,端末番号 :    ,0000,017,0220,0460,0000,0000,0000,00000,0000,                          ,000000001,0000000000000,0000000009999,0000000004,00000001,端末番号を設定してください。　０－９９９９                 ,                  ,"
        mXml画面定義.Xml区分 = "Dummy,取引区分 :        ,0000,018,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000099,0000000002,00000001,区分を設定してください。　０－９９                         ,                  ,"
        mXml画面定義.Xml振替区分 = "Dummy,振替区分 :    ,0000,019,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000099,0000000002,00000001,振替区分を設定してください。                               ,                  ,"
        mXml画面定義.Xml伝票番号 = "Dummy,伝票番号 :    ,0000,020,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000099999999,0000000008,00000001,伝票番号を設定してください。　０－９９９９９９９９         ,                  ,"
        mXml画面定義.Xml特売 = "Dummy,特売 :            ,0000,021,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000009,0000000001,00000001,特売を設定してください。                                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,委託 :            ,0000,022,0220,0400,0000,0000,0000,00000,0001,０：通常商品　１：委託商品,000000001,0000000000000,0000000000001,0000000001,00000001,委託を設定してください。　０：通常商品　１：委託商品       ,                  ,"
        mXml画面定義.Xml移動先店舗 = "Dummy,移動先店舗*:,0000,023,0000,0000,0000,0000,0003,00000,0000,                          ,000000000,0000000000000,0000000099999,0000000005,00000001,                                                           ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,年月度 :          ,0000,024,0000,0000,0000,0000,0000,00000,0000,                          ,000000001,0000000000000,0000000000000,0000000006,00000000,                                                           ,                  ,"
        mXml画面定義.Xml伝票日付 = "Dummy,             :,0000,025,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000001,                                                           ,                  ,"
        mXml画面定義.Xml入荷日付 = "Dummy,             :,0000,026,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000001,                                                           ,                  ,"
        mXml画面定義.Xml発注日付 = "Dummy,             :,0000,027,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000001,                                                           ,                  ,"
        mXml画面定義.Xmlダミー1 = "Dummy,              :,0000,028,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000001,                                                           ,                  ,"
        mXml画面定義.Xmlダミー2 = "Dummy,              :,0000,029,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000001,                                                           ,                  ,"
        mXml画面定義.Xmlダミー3 = "Dummy,              :,0000,030,0000,0000,0000,0000,0000,00000,0000,                          ,000000000,0000000000000,0000000000000,0000000000,00000001,                                                           ,                  ,"
        mXml画面定義.Xml帳票ヘッダー = "Dummy,日付,伝票番号,-,行,棚番号,商品コード,商品名称,メーカー,部門,数量,原単価,原価合計,売単価,売価合計,入力区分,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlラジオボタン1 = "Dummy,0,集計単位,1,MAKER,メーカー順,1,BUMON,部門順,1,TANA,棚番号順,1,HTNO,端末番号順,170,520,670,62,"
        mXml画面定義.Xmlラジオボタン2 = "Dummy,0,集計単位2,1,SIIRE,仕入先別,1,BUMON,部門別,1,TANA,棚番号別,1,HTNO,入力順,278,460,380,62,Xml"
        mXml画面定義.Xmlプリンター = ""
        ' The default store range covers every store code; FormClosed overwrites these values with
        ' the last range used.
        mXml画面定義.Xml店舗S = "00000"
        mXml画面定義.Xml店舗E = "99999"

        Dim writer As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(writer, mXml画面定義)
        writer.Close()

    End Sub

    ''' <summary>
    ''' Splits each definition line on commas and stores it in gudt項目Data at the index matching the
    ''' C_ constants (title 0, date 1, time 2, store 3, up to 30). On the file-read path, a line
    ''' with fewer than 19 fields, or a non-numeric value in a numeric column, raises an exception
    ''' that subXml_画面定義_Read reports as message 90.
    ''' </summary>
    Private Sub subXml_to_項目Data()
        Dim strData() As String
        Dim strHeader() As String
        Dim strRadio() As String

        ' Preset for tag 0, the staff lookup; the title line then sets the same slot's Home from
        ' its own column.
        gudt項目Data(0).mintHome = 14

        strData = Split(mXml画面定義.Xmlタイトル, ",")
        sub各項目定義変換処理(strData, 0)
        strData = Split(mXml画面定義.Xml日付, ",")
        sub各項目定義変換処理(strData, 1)
        strData = Split(mXml画面定義.Xml時間, ",")
        sub各項目定義変換処理(strData, 2)
        strData = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(strData, 3)
        strData = Split(mXml画面定義.Xml大分類, ",")
        sub各項目定義変換処理(strData, 4)
        strData = Split(mXml画面定義.Xml分類, ",")
        sub各項目定義変換処理(strData, 5)
        strData = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(strData, 6)
        strData = Split(mXml画面定義.Xml仕入, ",")
        sub各項目定義変換処理(strData, 7)
        strData = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(strData, 8)
        strData = Split(mXml画面定義.Xmlクラス, ",")
        sub各項目定義変換処理(strData, 9)
        strData = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(strData, 10)
        strData = Split(mXml画面定義.Xml担当, ",")
        sub各項目定義変換処理(strData, 11)
        strData = Split(mXml画面定義.Xml顧客, ",")
        sub各項目定義変換処理(strData, 12)
        strData = Split(mXml画面定義.Xml客層, ",")
        sub各項目定義変換処理(strData, 13)
        strData = Split(mXml画面定義.Xml酒級, ",")
        sub各項目定義変換処理(strData, 14)
        strData = Split(mXml画面定義.Xmlレジ番号, ",")
        sub各項目定義変換処理(strData, 15)
        strData = Split(mXml画面定義.Xml棚番号, ",")
        sub各項目定義変換処理(strData, 16)
        strData = Split(mXml画面定義.Xml端末番号, ",")
        sub各項目定義変換処理(strData, 17)
        strData = Split(mXml画面定義.Xml区分, ",")
        sub各項目定義変換処理(strData, 18)
        strData = Split(mXml画面定義.Xml振替区分, ",")
        sub各項目定義変換処理(strData, 19)
        strData = Split(mXml画面定義.Xml伝票番号, ",")
        sub各項目定義変換処理(strData, 20)
        strData = Split(mXml画面定義.Xml特売, ",")
        sub各項目定義変換処理(strData, 21)
        strData = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(strData, 22)
        strData = Split(mXml画面定義.Xml移動先店舗, ",")
        sub各項目定義変換処理(strData, 23)
        strData = Split(mXml画面定義.Xml年月, ",")
        sub各項目定義変換処理(strData, 24)
        strData = Split(mXml画面定義.Xml伝票日付, ",")
        sub各項目定義変換処理(strData, 25)
        strData = Split(mXml画面定義.Xml入荷日付, ",")
        sub各項目定義変換処理(strData, 26)
        strData = Split(mXml画面定義.Xml発注日付, ",")
        sub各項目定義変換処理(strData, 27)
        strData = Split(mXml画面定義.Xmlダミー1, ",")
        sub各項目定義変換処理(strData, 28)
        strData = Split(mXml画面定義.Xmlダミー2, ",")
        sub各項目定義変換処理(strData, 29)
        strData = Split(mXml画面定義.Xmlダミー3, ",")
        sub各項目定義変換処理(strData, 30)

        strHeader = Split(mXml画面定義.Xml帳票ヘッダー, ",")
        sub帳票ヘッダー項目定義変換処理(strHeader)

        strRadio = Split(mXml画面定義.Xmlラジオボタン1, ",")
        subラジオボタン定義変換処理(strRadio, 1)
        strRadio = Split(mXml画面定義.Xmlラジオボタン2, ",")
        subラジオボタン定義変換処理(strRadio, 2)

        ' The report printer name comes from the definition file and is empty in the default file.
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' Overrides the store line's InitFrom/InitTo with the range saved at the last close; for
        ' example, Xml店舗S "00012" gives 12.
        gudt項目Data(C_店舗).mlngInitFrom = CInt(mXml画面定義.Xml店舗S)
        gudt項目Data(C_店舗).mlngInitTo = CInt(mXml画面定義.Xml店舗E)

    End Sub

    ''' <summary>
    ''' Copies report column captions 1 to 30 into slot 1 of gudt帳票ヘッダー項目Data. The line needs at
    ''' least 31 comma fields, which the default line supplies through its trailing empty fields.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(strData() As String)
        Dim intI As Integer = 1

        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(intI).mstrHeaderNm30 = strData(30)

    End Sub

    ''' <summary>
    ''' Fills radio group intI (1 or 2) from fields 1 to 18 of its line; flags and geometry go
    ''' through CInt.
    ''' </summary>
    Private Sub subラジオボタン定義変換処理(strData() As String, intI As Integer)

        gudtラジオボタン項目Data(intI).mintFlag = CInt(strData(1))
        gudtラジオボタン項目Data(intI).mstrGbxNm = strData(2)
        gudtラジオボタン項目Data(intI).mintRbnFlag1 = CInt(strData(3))
        gudtラジオボタン項目Data(intI).mstrSumNm1 = strData(4)
        gudtラジオボタン項目Data(intI).mstrRbnNm1 = strData(5)
        gudtラジオボタン項目Data(intI).mintRbnFlag2 = CInt(strData(6))
        gudtラジオボタン項目Data(intI).mstrSumNm2 = strData(7)
        gudtラジオボタン項目Data(intI).mstrRbnNm2 = strData(8)
        gudtラジオボタン項目Data(intI).mintRbnFlag3 = CInt(strData(9))
        gudtラジオボタン項目Data(intI).mstrSumNm3 = strData(10)
        gudtラジオボタン項目Data(intI).mstrRbnNm3 = strData(11)
        gudtラジオボタン項目Data(intI).mintRbnFlag4 = CInt(strData(12))
        gudtラジオボタン項目Data(intI).mstrSumNm4 = strData(13)
        gudtラジオボタン項目Data(intI).mstrRbnNm4 = strData(14)
        gudtラジオボタン項目Data(intI).mintLocationX = CInt(strData(15))
        gudtラジオボタン項目Data(intI).mintLocationY = CInt(strData(16))
        gudtラジオボタン項目Data(intI).mintSizeWidth = CInt(strData(17))
        gudtラジオボタン項目Data(intI).mintSizeHeight = CInt(strData(18))

    End Sub

    ''' <summary>
    ''' Field 0 is skipped as a placeholder. Numeric columns are zero-padded text, so "0020" becomes
    ''' 20. InitFrom and InitTo use CLng because values such as the 13-digit 9999999999999 exceed
    ''' the Integer range.
    ''' </summary>
    Private Sub sub各項目定義変換処理(strData() As String, intI As Integer)

        gudt項目Data(intI).mstrName = strData(1)
        gudt項目Data(intI).mintFlag = CInt(strData(2))
        gudt項目Data(intI).mintKey = CInt(strData(3))
        gudt項目Data(intI).mintPosX = CInt(strData(4))
        gudt項目Data(intI).mintPosY = CInt(strData(5))
        gudt項目Data(intI).mintIndex = CInt(strData(6))
        gudt項目Data(intI).mintTabStop = CInt(strData(7))
        gudt項目Data(intI).mintHome = CInt(strData(8))
        gudt項目Data(intI).mintOrder = CInt(strData(9))
        gudt項目Data(intI).mintNoteFlag = CInt(strData(10))
        gudt項目Data(intI).mstrNoteContents = strData(11)
        gudt項目Data(intI).mintToTxtFlag = CInt(strData(12))
        gudt項目Data(intI).mlngInitFrom = CLng(strData(13))
        gudt項目Data(intI).mlngInitTo = CLng(strData(14))
        gudt項目Data(intI).mintNnsMaxByte = CInt(strData(15))
        gudt項目Data(intI).mintCopyFlag = CInt(strData(16))
        gudt項目Data(intI).mstrMemo1 = strData(17)
        gudt項目Data(intI).mstrMemo2 = strData(18)

    End Sub
#End Region

#Region "集計処理"
    ''' <summary>
    ''' Defines the result table with one row per store, keyed by TENPO so that subRowData_Syori can
    ''' Find rows by code. KYAKU, KOSU and KINGAKU take today's URI_ALL_KSUU, URI_ALL_KOSU and
    ''' URI_ALL_URKEI. KYAKUT and KOSUT are KINGAKU divided by those counts. WUKEI, YUKEI and YOSAN
    ''' hold the previous-week, previous-day and budget results, and zero defaults let untouched
    ''' columns sum cleanly.
    ''' </summary>
    Private Sub subMainDataTable_Set()
        Dim dcolKEYS(1) As DataColumn

        gdtbMain.Clear()

        dcolKEYS(0) = gdtbMain.Columns.Add("TENPO", GetType(Integer))
        gdtbMain.Columns("TENPO").DefaultValue = 0
        gdtbMain.PrimaryKey = dcolKEYS
        gdtbMain.Columns.Add("TENPO_NM", GetType(String))
        gdtbMain.Columns("TENPO_NM").DefaultValue = ""
        gdtbMain.Columns.Add("KYAKU", GetType(Decimal))
        gdtbMain.Columns("KYAKU").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU", GetType(Decimal))
        gdtbMain.Columns("KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("KINGAKU", GetType(Decimal))
        gdtbMain.Columns("KINGAKU").DefaultValue = 0
        gdtbMain.Columns.Add("KYAKUT", GetType(Decimal))
        gdtbMain.Columns("KYAKUT").DefaultValue = 0
        gdtbMain.Columns.Add("KOSUT", GetType(Decimal))
        gdtbMain.Columns("KOSUT").DefaultValue = 0
        gdtbMain.Columns.Add("WUKEI", GetType(Decimal))
        gdtbMain.Columns("WUKEI").DefaultValue = 0
        gdtbMain.Columns.Add("YUKEI", GetType(Decimal))
        gdtbMain.Columns("YUKEI").DefaultValue = 0
        gdtbMain.Columns.Add("YOSAN", GetType(Decimal))
        gdtbMain.Columns("YOSAN").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Types 1 to 3 read the totals form's output table and type 4 reads the detail form's; any
    ''' other type does nothing. Each output row is merged into gdtbMain by store.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(intType As Integer)
        Dim rowData As DataRow
        Dim intI As Integer
        Dim intCnt As Integer

        Select Case intType
            Case 1, 2, 3
                With gFrm集計合計
                    intCnt = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCnt - 1
                        rowData = .gudtOutTable_1.Rows(intI)
                        subRowData_Syori(intType, rowData)
                    Next
                End With
            Case 4
                With gFrm集計明細
                    intCnt = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCnt - 1
                        rowData = .gudtOutTable_1.Rows(intI)
                        subRowData_Syori(intType, rowData)
                    Next
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Uses the output row's GTENPO as the key and leaves the value in mintTENPO for
    ''' subMain_Insert. A store not yet in gdtbMain, such as one missing from gdtbTenpo, gets a new
    ''' row with an empty name.
    ''' </summary>
    Private Sub subRowData_Syori(intTYpe As Integer, dROW As DataRow)
        Dim rowSEARCH(0) As Object
        Dim rowFind As DataRow

        mintTENPO = CInt(dROW("GTENPO"))
        rowSEARCH(0) = mintTENPO
        rowFind = gdtbMain.Rows.Find(rowSEARCH)
        If rowFind Is Nothing Then
            subMain_Insert(intTYpe, dROW)
        Else
            subMain_Update(intTYpe, rowFind, dROW)
        End If

    End Sub

    ''' <summary>
    ''' Values are filled before Rows.Add, so the row enters the table complete.
    ''' </summary>
    Private Sub subMain_Insert(intType As Integer, dRow As DataRow)
        Dim rowNew As DataRow = gdtbMain.NewRow

        rowNew("TENPO") = mintTENPO
        subMain_Update(intType, rowNew, dRow)
        gdtbMain.Rows.Add(rowNew)

    End Sub

    ''' <summary>
    ''' Type 1 overwrites today's figures and derives the averages only when both operands are
    ''' positive, so a zero count never divides. For example, KINGAKU 120000 with KYAKU 80 gives
    ''' KYAKUT 1500, and with KOSU 300 gives KOSUT 400; otherwise the earlier value stays. Types 2,
    ''' 3 and 4 fill WUKEI, YUKEI and YOSAN.
    ''' </summary>
    Private Sub subMain_Update(intType As Integer, rowFind As DataRow, dRow As DataRow)

        Select Case intType
            Case 1
                rowFind("KYAKU") = CDec(dRow("URI_ALL_KSUU"))
                rowFind("KOSU") = CDec(dRow("URI_ALL_KOSU"))
                rowFind("KINGAKU") = CDec(dRow("URI_ALL_URKEI"))
                If CDec(rowFind("KINGAKU")) > 0 And CDec(rowFind("KYAKU")) > 0 Then
                    rowFind("KYAKUT") = CDec(rowFind("KINGAKU")) / CDec(rowFind("KYAKU"))
                End If
                If CDec(rowFind("KINGAKU")) > 0 And CDec(rowFind("KOSU")) > 0 Then
                    rowFind("KOSUT") = CDec(rowFind("KINGAKU")) / CDec(rowFind("KOSU"))
                End If
            Case 2
                rowFind("WUKEI") = CDec(dRow("URI_ALL_URKEI"))
            Case 3
                rowFind("YUKEI") = CDec(dRow("URI_ALL_URKEI"))
                gdecYUKEI = gdecYUKEI + CDec(dRow("URI_ALL_URKEI"))
            Case 4
                rowFind("YOSAN") = CDec(dRow("YOS_TEN_URKEI"))
                gdecYOSAN = gdecYOSAN + CDec(dRow("YOS_TEN_URKEI"))
        End Select

    End Sub

    ''' <summary>
    ''' Binds gdtbMain to the grid and shows the grand totals. Above 18 rows the grid is widened
    ''' from 960 to 978 pixels. The two averages are computed from the totals rather than summed per
    ''' store, and show 0 when either side is 0; totals of 500000 and 400 customers give 1,250.
    ''' </summary>
    Private Sub sub表示()
        Dim intCnt As Integer = gdtbMain.Rows.Count

        With dgvTENPOData
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
            If intCnt > 18 Then
                .Width = 978
            Else
                .Width = 960
            End If
            .Visible = True
            .DataSource = gdtbMain
            .AllowUserToAddRows = False
            .Focus()
        End With

        lblKYAKU.Text = VB.Format(gdecKYAKU, "#,##0")
        lblKOSU.Text = VB.Format(gdecKOSU, "#,##0")
        lblKINGAKU.Text = VB.Format(gdecKINGAKU, "#,##0")
        If gdecKINGAKU = 0 Or gdecKYAKU = 0 Then
            lblKYAKUT.Text = "0"
        Else
            lblKYAKUT.Text = VB.Format(gdecKINGAKU / gdecKYAKU, "#,##0")
        End If
        If gdecKINGAKU = 0 Or gdecKOSU = 0 Then
            lblKOSUT.Text = "0"
        Else
            lblKOSUT.Text = VB.Format(gdecKINGAKU / gdecKOSU, "#,##0")
        End If
        lblWUKEI.Text = VB.Format(gdecWUKEI, "#,##0")
        lblYUKEI.Text = VB.Format(gdecYUKEI, "#,##0")
        lblYOSAN.Text = VB.Format(gdecYOSAN, "#,##0")

    End Sub

    ''' <summary>
    ''' Performs one aggregation pass. On the first pass after a reset (gintMode 0), it clears the
    ''' totals, seeds gdtbMain with every master store in the range, runs previous-week sales (date
    ''' - 7, type 2), previous-day sales (date - 1, type 3) and the budget for the date (type 4),
    ''' and then sets gintMode 1. Today's sales (type 1) run on every pass. Rows are then copied in
    ''' TENPO order into a clone while the six grand totals are summed, and the clone replaces
    ''' gdtbMain; with rows the grid is shown and F5, F6 and F7 are enabled, and without rows
    ''' message 15 appears.
    ''' </summary>
    Private Function FncGet_Exec() As Boolean
        Dim blnRet As Boolean
        Dim dtDate As Date
        Dim intDate As Integer = gintSTART_Date
        blnRet = True
        Dim intTenpoE, intTenpoS As Integer
        Dim dtbSort As DataTable
        Dim strSort As String = " TENPO"

        ' Both timers are stopped for the whole pass. The modal aggregation dialogs keep the
        ' message loop running, so a tick could otherwise start a second pass inside this one.
        Timer1.Enabled = False
        Timer2.Enabled = False

        dtDate = CDate(txt日付From.Text)
        ' The time box shows when the latest pass started.
        txt時間From.Text = VB.Format(Now, "HH:mm:ss")

        intTenpoS = CInt(txt店舗From.Text)
        ' A 処理店舗 setting of 99999 means all-store mode with a free range; any other value pins the
        ' range to the single store in the From box.
        If gintIni処理店舗 = 99999 Then
            intTenpoE = CInt(txt店舗To.Text)
        Else
            intTenpoE = intTenpoS
        End If

        Dim dvwSort As DataView
        Dim drvData As DataRowView

        With gobjCommDB
            If .FncGET_MSG(37, 37) = True Then
                CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
            CntFP.cntsubFP_Disp(F印刷)
        End With

        ' The progress bar has a maximum of 6 and advances through 1, 2, 4, 5 and 6 as each stage
        ' ends.
        CntFP.mcntFPintPbar(0) = 6
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(F即印刷)

        If gintMode = 0 Then
            gdecKYAKU = 0
            gdecKOSU = 0
            gdecKINGAKU = 0
            gdecWUKEI = 0
            gdecYUKEI = 0
            gdecYOSAN = 0
            lblKYAKU.Text = ""
            lblKOSU.Text = ""
            lblKINGAKU.Text = ""
            lblKYAKUT.Text = ""
            lblKOSUT.Text = ""
            lblWUKEI.Text = ""
            lblYUKEI.Text = ""
            lblYOSAN.Text = ""

            gdtbMain.Clear()
            subTENPO_to_Main(intTenpoS, intTenpoE)

            CntFP.mcntFPintPbar(1) = 1
            CntFP.cntsubFP_Disp(F即印刷)

            '前週売上
            intDate = CInt(VB.Format(dtDate.AddDays(-7), "yyyyMMdd"))
            ' intDate now holds the date seven days back as yyyyMMdd; AddDays handles month and
            ' year boundaries before the value is formatted.
            Fnc売上集計(2, intTenpoS, intTenpoE, intDate)

            CntFP.mcntFPintPbar(1) = 2
            CntFP.cntsubFP_Disp(F即印刷)

            '前日売上
            intDate = CInt(VB.Format(dtDate.AddDays(-1), "yyyyMMdd"))
            Fnc売上集計(3, intTenpoS, intTenpoE, intDate)

            '予算
            intDate = CInt(Replace(txt日付From.Text, "/", ""))
            ' The budget uses the entered date text with its slashes removed, which gives the same
            ' yyyyMMdd number.
            Fnc予算集計(4, intTenpoS, intTenpoE, intDate)

            gintMode = 1
        End If

        CntFP.mcntFPintPbar(1) = 4
        CntFP.cntsubFP_Disp(F即印刷)

        '当日売上
        intDate = CInt(Replace(txt日付From.Text, "/", ""))
        ' Today's sales run on every pass. Timer refreshes therefore update only KYAKU, KOSU,
        ' KINGAKU and the averages, while WUKEI, YUKEI and YOSAN keep the values from the first
        ' pass.
        Fnc売上集計(1, intTenpoS, intTenpoE, intDate)

        CntFP.mcntFPintPbar(1) = 5
        CntFP.cntsubFP_Disp(F即印刷)

        ' Grand totals are rebuilt from the rows on every pass, replacing anything added to them
        ' during the merge.
        gdecKYAKU = 0
        gdecKOSU = 0
        gdecKINGAKU = 0
        gdecWUKEI = 0
        gdecYUKEI = 0
        gdecYOSAN = 0

        dvwSort = gdtbMain.DefaultView
        ' Clone copies the schema including the TENPO primary key, so later Find calls still work
        ' on the replacement table.
        dtbSort = gdtbMain.Clone
        dvwSort.Sort = strSort
        For Each drvData In dvwSort
            dtbSort.ImportRow(drvData.Row)
            gdecKYAKU = gdecKYAKU + CDec(drvData.Row("KYAKU"))
            gdecKOSU = gdecKOSU + CDec(drvData.Row("KOSU"))
            gdecKINGAKU = gdecKINGAKU + CDec(drvData.Row("KINGAKU"))
            gdecWUKEI = gdecWUKEI + CDec(drvData.Row("WUKEI"))
            gdecYUKEI = gdecYUKEI + CDec(drvData.Row("YUKEI"))
            gdecYOSAN = gdecYOSAN + CDec(drvData.Row("YOSAN"))
        Next
        gdtbMain.Clear()
        gdtbMain = dtbSort

        CntFP.mcntFPintPbar(1) = 6
        CntFP.cntsubFP_Disp(F即印刷)

        ' Fixed status text shown after every pass.
        CntFP.mcntFPstrMsg = "自動集計中です。（最大６０秒毎）"
        CntFP.cntsubFP_Disp(F印刷)

        If blnRet = True Then
            If gdtbMain.Rows.Count > 0 Then
                sub表示()
                blnFirstSyori = False
                Fkey(F印刷) = True
                Fkey(F即印刷) = True
                Fkey(FＰＤＦ) = True
                subFkey_Function()
            Else
                With gobjCommDB
                    If .FncGET_MSG(15, 15) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
            End If
        Else
            With gobjCommDB
                If .FncGET_MSG(3, 3) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
        End If

        Timer1.Enabled = True
        Timer2.Enabled = True

        Return blnRet
    End Function

    ''' <summary>
    ''' Adds a row holding only code and name for every master store whose code lies within the
    ''' range, so stores without sales still appear with zeros.
    ''' </summary>
    Private Sub subTENPO_to_Main(inttenpo_s As Integer, inttenpo_e As Integer)
        Dim intI As Integer
        Dim intCnt As Integer = gdtbTenpo.Rows.Count - 1
        Dim rowTenpo, rowNew As DataRow

        For intI = 0 To intCnt
            rowTenpo = gdtbTenpo.Rows(intI)
            If CInt(rowTenpo("CD")) >= inttenpo_s And CInt(rowTenpo("CD")) <= inttenpo_e Then
                rowNew = gdtbMain.NewRow
                rowNew("TENPO") = CInt(rowTenpo("CD"))
                rowNew("TENPO_NM") = CStr(rowTenpo("NM"))
                gdtbMain.Rows.Add(rowNew)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets up the shared totals form for one day and the store range, runs it minimized as a modal
    ''' dialog, and merges its output unless the user cancelled. A range of 0 to 99999 sends no
    ''' store condition. Type 1 also requests detail flags 1 and 2, and every type requests detail
    ''' flag 5. Returns False on cancel.
    ''' </summary>
    Private Function Fnc売上集計(intType As Integer, inttenpo_s As Integer, inttenpo_E As Integer, intdate As Integer) As Boolean
        Dim blnRet As Boolean = True

        With gFrm集計合計
            .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = 0
            .gblnFrmDisp = False
            .WindowState = FormWindowState.Minimized

            .gPara基本(C_日付).blnWhereFlag = True
            .gPara基本(C_日付).lngFrom = intdate
            .gPara基本(C_日付).lngTo = intdate

            '全店舗指定時は店舗条件なし
            If Not (inttenpo_s = 0 And inttenpo_E = 99999) Then
                .gPara基本(C_店舗).blnWhereFlag = True
                .gPara基本(C_店舗).lngFrom = inttenpo_s
                .gPara基本(C_店舗).lngTo = inttenpo_E
            End If
            .gPara基本(C_店舗).intGroup = 0
            .gPara取得(C_店舗).blnGetFlag = True

            If intType = 1 Then
                .gPara明細(1).blnGetFlag = True
                .gPara明細(2).blnGetFlag = True
            End If
            .gPara明細(5).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                subdtbData_To_dtbMain_Syori(intType)
            Else
                blnRet = False
            End If
        End With

        Return blnRet
    End Function

    ''' <summary>
    ''' Follows the same pattern as Fnc売上集計 but on the detail form, with retrieval flag 30 and
    ''' detail flag 4; its rows are merged as type 4 into YOSAN.
    ''' </summary>
    Private Function Fnc予算集計(intType As Integer, inttenpo_s As Integer, inttenpo_E As Integer, intdate As Integer) As Boolean
        Dim blnRet As Boolean = True

        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1
            .gintBaraType = 0
            .gblnFrmDisp = False
            .WindowState = FormWindowState.Minimized

            .gPara基本(C_日付).blnWhereFlag = True
            .gPara基本(C_日付).lngFrom = intdate
            .gPara基本(C_日付).lngTo = intdate

            '全店舗指定時は店舗条件なし
            If Not (inttenpo_s = 0 And inttenpo_E = 99999) Then
                .gPara基本(C_店舗).blnWhereFlag = True
                .gPara基本(C_店舗).lngFrom = inttenpo_s
                .gPara基本(C_店舗).lngTo = inttenpo_E
            End If
            .gPara基本(C_店舗).intGroup = 0
            .gPara取得(30).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                subdtbData_To_dtbMain_Syori(intType)
            Else
                blnRet = False
            End If
        End With

        Return blnRet
    End Function
#End Region

#Region "処理ボタン"
    ''' <summary>
    ''' Sends Alt+PrintScreen, which copies the active window to the clipboard, and saves that
    ''' bitmap as ScreenImage.bmp in the working directory, or under LOCALUSER\&lt;user id&gt;\ when
    ''' gintSYS_TYPE is not 0. Nothing is saved if the clipboard holds no bitmap. F5, F6 and F7 (the
    ''' last only on status 0) call this just before opening the print form.
    ''' </summary>
    Private Sub subScreenImage_Get()
        SendKeys.SendWait("%{PRTSC}")

        Dim cbData As IDataObject = Clipboard.GetDataObject()

        ' データ形式を調べる 
        If cbData IsNot Nothing AndAlso cbData.GetDataPresent(DataFormats.Bitmap) Then
            Dim bmp As Bitmap = _
                CType(cbData.GetData(DataFormats.Bitmap), Bitmap)

            If gobjCommDB.gintSYS_TYPE = 0 Then
                bmp.Save("ScreenImage.bmp", _
                        System.Drawing.Imaging.ImageFormat.Bmp)
            Else
                bmp.Save("LOCALUSER\" & gobjCommDB.gstrUSER_ID & "\ScreenImage.bmp", _
                        System.Drawing.Imaging.ImageFormat.Bmp)
            End If
        End If

    End Sub
#End Region

#Region "処理ボタン"
    ''' <summary>
    ''' Raised with e True when an F key was clicked with the mouse. For F1, F3 and the staff key in
    ''' all-store mode, it turns off the exit check of the focused store box (tag 5 or 6), so that
    ''' leaving the box for the button does not trigger validation. It also sets mblnChk_Cancel when
    ''' an input error is pending. A keyboard event restores both exit checks and clears the flags.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        Select Case e
            Case True ' イベントソースがマウスの場合
                If F終了 = intI Or F中止 = intI Or F担当 = intI Then
                    If gintIni処理店舗 = 99999 Then
                        Select Case CInt(Me.ActiveControl.Tag)
                            Case 5
                                txt店舗From.NnsExitCheck = False
                            Case 6
                                txt店舗To.NnsExitCheck = False
                        End Select
                    End If

                    If mblnERR_On = True And mblnFButton_On = False Then
                        mblnChk_Cancel = True
                    End If
                End If
            Case Else ' イベントソースがキーボードの場合
                mblnChk_Cancel = False
                mblnFButton_On = False
                txt店舗From.NnsExitCheck = True
                txt店舗To.NnsExitCheck = True
        End Select
    End Sub
#End Region

#Region "FPファンクションイベント（オーバーライド）"
    ' F各ボタンのイベントの設定
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        ' Runs the action for panel index e after clearing the progress bar and the status line.
        Dim frmPrint As mFrmRptPrint
        Dim frm設定 As FrmMT2517_設定

        gcntFP = CntFP

        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(F即印刷)

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(F印刷)

        Select Case e
            Case F終了

                '================================================================
                'フォームクローズ処理

                Me.Close()

            ' Cancel returns the screen to the input state, which also stops timer refreshes.
            Case F中止
                sub画面初期化()

            Case F印刷

                ' The capture is taken before the print form opens, while this window is still the
                ' active one.
                subScreenImage_Get()

                gintPrintType = 1 '印字区分（１：手動印字　２：自動印字　３：ＰＤＦ出力）
                frmPrint = New mFrmRptPrint()
                frmPrint.ShowDialog()
                frmPrint.Dispose()
                frmPrint = Nothing

            Case F即印刷

                With gobjCommDB
                    If .FncGET_MSG(24, 24) = True Then '直接印刷中です。
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                CntFP.cntsubFP_Disp(F印刷)

                Me.CntFP.Refresh()

                subScreenImage_Get()

                gintPrintType = 2 '印字区分（１：手動印字　２：自動印字　３：ＰＤＦ出力）

                frmPrint = New mFrmRptPrint()
                frmPrint.ShowDialog()

                frmPrint.Dispose()
                frmPrint = Nothing


                With gobjCommDB
                    If .FncGET_MSG(25, 25) = True Then  '直接印刷終了しました。
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(F印刷)
                Me.CntFP.Refresh()

            Case FＰＤＦ

                ' Printing in PDF mode continues only when the save dialog returned status 0.
                If subPDFFile_Out() = 0 Then

                    With gobjCommDB
                        If .FncGET_MSG(28, 28) = True Then 'ＰＤＦ出力中です。
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With

                    CntFP.cntsubFP_Disp(F印刷)

                    Me.CntFP.Refresh()


                    Call subScreenImage_Get()

                    gintPrintType = 3 '印字区分（１：手動印字　２：自動印字　３：ＰＤＦ出力）
                    frmPrint = New mFrmRptPrint()
                    frmPrint.ShowDialog()
                    frmPrint.Dispose()
                    frmPrint = Nothing

                    With gobjCommDB
                        If .FncGET_MSG(29, 29) = True Then 'ＰＤＦ出力終了しました。
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With

                End If

                CntFP.cntsubFP_Disp(F印刷)

                Me.CntFP.Refresh()

            Case F実行 'F12:実行

                ' A run is refused while an input or staff error is pending; message 17 goes to
                ' the status line.
                If mblnERR_On = True Then
                    'エラー発生中は、ＯＫボタン無効
                    '処理メッセージ　入力エラーが発生しています！
                    With gobjCommDB
                        If .FncGET_MSG(17, 17) = True Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    CntFP.cntsubFP_Disp(F印刷)
                    Exit Sub
                End If

                '検索ボタン無効設定
                Me.txt店舗From.ReadOnly = True
                ' Locks the store and date inputs and hides the combos for the length of automatic
                ' mode; sub画面初期化 unlocks them.
                Me.txt店舗To.ReadOnly = True

                cbo店舗From.Visible = False
                cbo店舗To.Visible = False
                Me.txt日付From.ReadOnly = True

                subSearch_Syori()

                ' Set after the first pass so that both timers start repeating it.
                blnSyoriGo = True

            Case F担当
                ' Sets the cancel flag first, so the store box that loses focus skips its checks
                ' while the staff lookup is open.
                mblnChk_Cancel = True
                subHome_Key_Down(0)

            Case F設定
                frm設定 = New FrmMT2517_設定
                frm設定.Enabled = True
                frm設定.ShowDialog()
                frm設定 = Nothing
                'Fkeyセット
                '　孫ウィンドウから戻ったときは、指定のFkey番号をＴＲＵＥにしてください。
                CntFP.cntsubFP_Disp(F終了)
        End Select

        e = 0
    End Sub
#End Region

#Region "ヘルプキー処理"
    ''' <summary>
    ''' Opens the shared master lookup for the item whose index is intTag. Tag 0 means the staff
    ''' code. The chosen code and name are left in mstrCd and mstrNm, and for any other item
    ''' mintHomeFlag is set to 1 for the LostFocus handlers to pick up.
    ''' </summary>
    Private Sub subHome_Key_Down(intTag As Integer)
        Dim intHomeMode As Integer
        Dim intTablename As Integer

        ' The item's Home column selects the master table: 14 for tag 0 and 3 for the store item
        ' in the default file.
        intTablename = gudt項目Data(intTag).mintHome

        mstrCd = ""
        mstrNm = ""
        mintHomeFlag = 0

        intHomeMode = 0

        Select Case intTablename
            ' For masters 4, 10, 18, 20 and 28, the lookup is restricted to the entered store.
            ' When the store item has Flag 0, or when its From and To boxes differ, intHomeMode
            ' stays 0 and no lookup opens.
            Case 4, 10, 18, 20, 28
                If gudt項目Data(C_店舗).mintFlag = 1 Then

                    If gudt項目Data(C_店舗).mintToTxtFlag = 1 Then

                        If Me.txt店舗From.Text = Me.txt店舗To.Text Then
                            gFrmMs_Get.mlngInCond1_From = CLng(Me.txt店舗From.Text)
                            gFrmMs_Get.mlngInCond1_To = CLng(Me.txt店舗To.Text)
                            intHomeMode = 1
                        End If
                    Else
                        gFrmMs_Get.mlngInCond1_From = CLng(Me.txt店舗From.Text)
                        gFrmMs_Get.mlngInCond1_To = CLng(Me.txt店舗From.Text)
                        intHomeMode = 1
                    End If

                End If
            ' Every other master opens without a store condition.
            Case Else
                gFrmMs_Get.mblnInCond1_Flag = False
                gFrmMs_Get.mstrInCond1_Name = ""
                gFrmMs_Get.mlngInCond1_From = 0
                gFrmMs_Get.mlngInCond1_To = 0
                intHomeMode = 1

        End Select


        If intHomeMode = 1 Then

            gFrmMs_Get.mblnInCond2_Flag = False
            gFrmMs_Get.mstrInCond2_Name = ""
            gFrmMs_Get.mlngInCond2_From = 0
            gFrmMs_Get.mlngInCond2_To = 0

            gFrmMs_Get.mintInMaster = intTablename
            gFrmMs_Get.mintInKaisya = gintIni会社

            '+++++++++++++++++++++++++++++
            mblnChk_Cancel = True

            ' Height grows with each active condition row: 500 with condition 1, and 525 with both
            ' conditions.
            If gFrmMs_Get.mblnInCond1_Flag = True Then
                gFrmMs_Get.Height = 500
                If gFrmMs_Get.mblnInCond2_Flag = True Then
                    gFrmMs_Get.Height = 500 + 25
                End If
            End If
            '+++++++++++++++++++++++++++++
            '汎用ヘルプ起動
            gFrmMs_Get.ShowDialog()

            If gFrmMs_Get.mblnOutFlag = True Then

                ' The staff code (tag 0) goes only into the header, so no store box may take it.
                If intTag <> 0 Then mintHomeFlag = 1

                ' Formats the chosen code with a digit mask per master (store master 3 uses ####0,
                ' so 7 becomes "7"), then moves focus on. Moving focus fires the current box's
                ' LostFocus, which copies mstrCd and mstrNm.
                Select Case gFrmMs_Get.mintInMaster
                    Case 3
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "####0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 4
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "###0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 5
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "###0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 6
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "###0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 7
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "###0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 8
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "#####0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 9
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "########0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 10
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "############0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 14
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "####0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 22
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "############0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 23
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "###0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 18
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "##0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 20
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "##0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case 28
                        mstrCd = VB.Format(gFrmMs_Get.mlngOutCD, "##0")
                        mstrNm = gFrmMs_Get.mstrOutNM
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select
                ' For staff, the code goes straight into the header and is checked with the
                ' password step; the F-keys are then restored and the screen reset.
                If intTag = 0 Then
                    CntHP.mcntHP_NAME(8) = VB.Format(gFrmMs_Get.mlngOutCD, "####0")
                    ' The lookup set mblnChk_Cancel; cleared here so the chosen code is checked
                    ' even when no store box's LostFocus has cleared it.
                    mblnChk_Cancel = False
                    subTANTO_Get(True)

                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                    subFkey_Function()

                    sub画面初期化()

                End If
            Else
                ' A cancelled staff lookup only restores the F-key states.
                If intTag = 0 Then
                    Call subFkey_Function()
                End If
            End If

        End If

    End Sub
#End Region

#Region "データテーブル作成部分"
    '******************************************************************************
    '機能　 ： データテーブル作成部分
    '　　　　  （プロシージャ仕様書　１－４．参照 表示制御編）
    '備考　 ：
    '******************************************************************************

    Private Sub subGetTenpoNM()

        ' Store master table keyed by CD so that fncTenpo_Nm_Get can Find rows by code. Rows come
        ' from gobjTenpo for the configured company, in the order it returns them, and the combos
        ' show that same order.
        Dim dcolKEYS(0) As DataColumn

        dcolKEYS(0) = gdtbTenpo.Columns.Add("CD", System.Type.GetType("System.Int32"))
        gdtbTenpo.PrimaryKey = dcolKEYS

        gdtbTenpo.Columns.Add("NM", System.Type.GetType("System.String"))

        With gobjTenpo
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTenpo)
        End With

    End Sub

    Private Sub subGetSNAME_MF()

        ' Name table keyed by TZONE, filled by gobjSname for the configured company.
        Dim dcolKEYS(1) As DataColumn

        dcolKEYS(0) = gdtbSname.Columns.Add("TZONE", System.Type.GetType("System.Int32"))
        gdtbSname.PrimaryKey = dcolKEYS
        gdtbSname.Columns.Add("TZONE_NM", System.Type.GetType("System.String"))
        With gobjSname
            .mintKaisya = gintIni会社
            .FncSNAME_DataTable_Get_1(gdtbSname)
        End With

    End Sub

    ''' <summary>
    ''' Both combos bind gdtbTenpo directly, so SelectedIndex equals the row index that
    ''' SelectionChangeCommitted reads.
    ''' </summary>
    Public Sub subコンボボックスデータ設定()

        cbo店舗From.DataSource = gdtbTenpo
        cbo店舗From.DisplayMember = "NM"
        cbo店舗To.DataSource = gdtbTenpo
        cbo店舗To.DisplayMember = "NM"

    End Sub

    '89990タグ処理
    Public Sub subタグ処理()
        'ターゲットタグによる処理の分岐
        mintTag = 0

        ' Maps the active control's tag to an item index. The store boxes carry tags 5 and 6, and
        ' both map to C_店舗 (3). Items whose Home is 0 open nothing; Option Strict Off lets the
        ' Object tag convert implicitly.
        Dim intTargetTag As Integer
        intTargetTag = Me.ActiveControl.Tag
        mintTag = Me.ActiveControl.Tag
        Select Case intTargetTag
            Case 5, 6
                intTargetTag = C_店舗
        End Select

        If gudt項目Data(intTargetTag).mintHome > 0 Then
            subHome_Key_Down(intTargetTag)
        End If

    End Sub

    ''' <summary>
    ''' Returns the store name for a code through the primary key, or an empty string for a code
    ''' that is not in the master.
    ''' </summary>
    Private Function fncTenpo_Nm_Get(intCd As Integer) As String
        Dim rowFind As DataRow
        Dim rowSEARCH(0) As Object

        rowSEARCH(0) = intCd
        rowFind = gdtbTenpo.Rows.Find(rowSEARCH)
        If rowFind Is Nothing Then
            Return ""
        Else
            Return rowFind("NM").ToString
        End If

    End Function
#End Region
#Region "ダブルクリック"
    Private Sub txt店舗From_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt店舗From.DoubleClick
        subタグ処理()
    End Sub
#End Region

#Region "フォーカス喪失"
    ''' <summary>
    ''' Validates or fills the From box as focus leaves. A value returned from the lookup takes
    ''' priority. A pending cancel or a control error skips the checks. An empty box is refilled
    ''' with the initial value and refocused as an error. Otherwise the name label is looked up from
    ''' the box's text, with "0" showing no name. Afterwards the cancel flag is True exactly when an
    ''' error remains, so the next box's LostFocus skips its checks.
    ''' </summary>
    Private Sub txt店舗From_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt店舗From.LostFocus

        mblnERR_On = False
        Me.mconCONTROL = Me.ActiveControl
        If mintHomeFlag = 1 Then
            'ヘルプから戻ってきたとき
            Me.txt店舗From.Text = mstrCd '問い合わせコード
            lbl店舗NmFrom.Text = mstrNm
            mintHomeFlag = 0
        ElseIf mblnChk_Cancel = True Or txt店舗From.NnsErrValue = True Then
            'キャンセルが選択されていた場合、またはプログラムの入力チェックの結果、エラーだった場合
        Else
            If Me.txt店舗From.Text = Nothing Then
                Me.txt店舗From.Text = gudt項目Data(C_店舗).mlngInitFrom
                Me.txt店舗From.Focus()
                mblnERR_On = True
            Else
                ' Mid takes up to five characters, so "00012" gives 12.
                Dim intTenpo As Integer = CInt(VB.Mid(Me.txt店舗From.Text, 1, 5))
                lbl店舗NmFrom.Text = fncTenpo_Nm_Get(intTenpo)
                If Me.txt店舗From.Text = "0" Then lbl店舗NmFrom.Text = ""
            End If
        End If

        mblnChk_Cancel = False

        If mblnERR_On = True Then
            mblnChk_Cancel = True
        End If

        If txt店舗From.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

    End Sub
#End Region

#Region "ダブルクリック"
    Private Sub txt店舗To_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt店舗To.DoubleClick
        subタグ処理()
    End Sub
#End Region
#Region "フォーカス喪失"
    ''' <summary>
    ''' Follows the same steps as the From box, with "99999" showing no name, and then checks the
    ''' range.
    ''' </summary>
    Private Sub txt店舗To_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt店舗To.LostFocus
        mblnERR_On = False
        Me.mconCONTROL = Me.ActiveControl
        If mintHomeFlag = 1 Then
            'ヘルプから戻ってきたとき
            Me.txt店舗To.Text = mstrCd '問い合わせコード
            lbl店舗NmTo.Text = mstrNm
            mintHomeFlag = 0
        ElseIf mblnChk_Cancel = True Or txt店舗To.NnsErrValue = True Then
            'キャンセルが選択されていた場合、またはプログラムの入力チェックの結果、エラーだった場合
        Else
            If Me.txt店舗To.Text = Nothing Then
                Me.txt店舗To.Text = gudt項目Data(C_店舗).mlngInitTo
                Me.txt店舗To.Focus()
                mblnERR_On = True
            Else
                Dim intTenpo As Integer = CInt(VB.Mid(Me.txt店舗To.Text, 1, 5))
                lbl店舗NmTo.Text = fncTenpo_Nm_Get(intTenpo)
                If Me.txt店舗To.Text = "99999" Then
                    lbl店舗NmTo.Text = ""
                End If
            End If
        End If
        ' This range check runs on every exit, including after a lookup. A From value above To,
        ' such as 20 and 10, posts message 16, refocuses To and flags an error; an ordered range
        ' clears the status line.
        If CLng(Me.txt店舗From.Text) > CLng(Me.txt店舗To.Text) Then
            With gobjCommDB
                If .FncGET_MSG(16, 16) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            'ステータスバーに文字列を出力
            CntFP.cntsubFP_Disp(F印刷)
            Me.txt店舗To.Focus()
            mblnERR_On = True
        Else
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(F印刷)
        End If
        mblnChk_Cancel = False
        If mblnERR_On = True Then
            mblnChk_Cancel = True
        End If
        If txt店舗To.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If
    End Sub
#End Region
#Region "キーダウン"
    ''' <summary>
    ''' With CopyFlag 1, pressing Enter or Home in From copies its value to To, so 12 makes the
    ''' range 12 to 12. An empty box or "0" leaves To unchanged.
    ''' </summary>
    Private Sub txt店舗From_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt店舗From.KeyDown
        If gudt項目Data(C_店舗).mintCopyFlag = 1 AndAlso (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Home) Then
            If Me.txt店舗From.Text = Nothing Then Exit Sub
            If Me.txt店舗From.Text = "0" Then Exit Sub
            Me.txt店舗To.Text = Me.txt店舗From.Text
        End If
    End Sub
#End Region


#Region "Lavel 左マウスダウン時の処理"
    ''' <summary>
    ''' A label click opens the store lookup only when the store item has a single box. subタグ処理
    ''' still reads the tag of the focused control.
    ''' </summary>
    Private Sub lbl店舗_MouseClick(sender As Object, e As MouseEventArgs) Handles lbl店舗.MouseClick

        If gudt項目Data(C_店舗).mintToTxtFlag = 1 Then
            Exit Sub
        Else
            subタグ処理()
        End If

    End Sub

#End Region

#Region "コンボボックス"
    ''' <summary>
    ''' Widens the combo leftwards while its list is open: X 173 and width 200, at the store row's
    ''' PosY + 6.
    ''' </summary>
    Private Sub cbo店舗From_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗From.DropDown

        cbo店舗From.SetBounds(C_ComboBoxX_From, gudt項目Data(C_店舗).mintPosY + 6, C_ComboBoxWidth, C_ComboBoxHeight)
        cbo店舗From.MaxDropDownItems = 10

    End Sub

    Private Sub cbo店舗To_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗To.DropDown

        cbo店舗To.SetBounds(C_ComboBoxX_To, gudt項目Data(C_店舗).mintPosY + 6, C_ComboBoxWidth, C_ComboBoxHeight)
        cbo店舗To.MaxDropDownItems = 10

    End Sub

    ''' <summary>
    ''' Shrinks the combo back to the 20-pixel button at X 355; with the default PosX of 20, the
    ''' layout also places it at 20 + 335 = 355. Focus then moves to the To box.
    ''' </summary>
    Private Sub cbo店舗From_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗From.DropDownClosed

        cbo店舗From.SetBounds(C_ComboBoxX_From_Min, gudt項目Data(C_店舗).mintPosY + 6, C_ComboBoxWidth_Min, C_ComboBoxHeight)
        cbo店舗From.Refresh()

        txt店舗To.Focus()
    End Sub

    ''' <summary>
    ''' Restores the narrow bounds at X 590 and returns focus to the To box.
    ''' </summary>
    Private Sub cbo店舗To_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗To.DropDownClosed

        cbo店舗To.SetBounds(C_ComboBoxX_To_Min, gudt項目Data(C_店舗).mintPosY + 6, C_ComboBoxWidth_Min, C_ComboBoxHeight)
        cbo店舗To.Refresh()

        txt店舗To.Focus()

    End Sub

    ''' <summary>
    ''' Takes the gdtbTenpo row at the combo's index, writes its code without padding (####0) and
    ''' its name, and refocuses From so that its LostFocus handler runs on the next exit.
    ''' </summary>
    Private Sub cbo店舗From_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗From.SelectionChangeCommitted
        Dim rowData As DataRow

        '選択されたデータ行を取得
        rowData = gdtbTenpo.Rows(cbo店舗From.SelectedIndex)


        txt店舗From.Text = VB.Format(CInt(rowData.Item("CD")), "####0")
        lbl店舗NmFrom.Text = rowData.Item("NM")

        txt店舗From.Focus()

    End Sub

    Private Sub cbo店舗To_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo店舗To.SelectionChangeCommitted
        Dim rowData As DataRow

        '選択されたデータ行を取得
        rowData = gdtbTenpo.Rows(cbo店舗To.SelectedIndex)


        txt店舗To.Text = VB.Format(CInt(rowData.Item("CD")), "####0")
        lbl店舗NmTo.Text = rowData.Item("NM")

        txt店舗To.Focus()

    End Sub

#End Region


#Region "検索条件設定"
    ''' <summary>
    ''' Builds the store condition in gPara基本明細. With From/To boxes, the full range 0 to 99999
    ''' disables the condition and any other range enables it; with a single box, the condition is
    ''' that one store.
    ''' </summary>
    Private Sub sub検索条件設定()

        If gudt項目Data(C_店舗).mintFlag = 1 Then

            If gudt項目Data(C_店舗).mintToTxtFlag = 1 Then
                If CLng(txt店舗From.Text) = 0 And CLng(txt店舗To.Text) = 99999 Then
                    gPara基本明細(C_店舗).blnWhereFlag = False
                Else
                    gPara基本明細(C_店舗).blnWhereFlag = True
                End If
                gPara基本明細(C_店舗).lngFrom = CLng(txt店舗From.Text)
                gPara基本明細(C_店舗).lngTo = CLng(txt店舗To.Text)
            Else
                gPara基本明細(C_店舗).blnWhereFlag = True
                gPara基本明細(C_店舗).lngFrom = CLng(txt店舗From.Text)
                gPara基本明細(C_店舗).lngTo = CLng(txt店舗From.Text)
            End If
        End If
    End Sub
#End Region

#Region "画面クリア処理"
    ''' <summary>
    ''' Returns the screen to the input state. The store boxes go back to their initial range, or to
    ''' the fixed store outside all-store mode; the grid is hidden, totals and labels are cleared,
    ''' and the inputs are unlocked. gintMode 0 makes the next F12 redo the full aggregation, and
    ''' blnSyoriGo False stops timer refreshes. Exit, cancel, staff and settings are enabled, while
    ''' print, quick print, PDF and CSV are disabled.
    ''' </summary>
    Private Sub sub画面初期化()
        '●[画面設計仕様書　３．２　オブジェクトと機能、必要イベントの洗い出し参照]
        'テキストボックス初期化処理
        '条件入力

        If gintIni処理店舗 = 99999 Then
            Me.txt店舗From.Text = gudt項目Data(C_店舗).mlngInitFrom
        Else
            Me.txt店舗From.Text = gintIni処理店舗
        End If
        lbl店舗NmFrom.Text = fncTenpo_Nm_Get(CInt(Me.txt店舗From.Text))

        If gintIni処理店舗 = 99999 Then
            Me.txt店舗To.Text = gudt項目Data(C_店舗).mlngInitTo
        Else
            Me.txt店舗To.Text = gintIni処理店舗
        End If
        lbl店舗NmTo.Text = fncTenpo_Nm_Get(CInt(Me.txt店舗To.Text))

        dgvTENPOData.Visible = False
        gdecKYAKU = 0
        gdecKOSU = 0
        gdecKINGAKU = 0
        gdecWUKEI = 0
        gdecYUKEI = 0
        gdecYOSAN = 0
        lblKYAKU.Text = ""
        lblKOSU.Text = ""
        lblKINGAKU.Text = ""
        lblKYAKUT.Text = ""
        lblKOSUT.Text = ""
        lblWUKEI.Text = ""
        lblYUKEI.Text = ""
        lblYOSAN.Text = ""
        '========================
        'モード初期
        gintMode = 0
        Me.txt店舗From.ReadOnly = False
        Me.txt店舗To.ReadOnly = False
        cbo店舗From.Visible = True
        cbo店舗To.Visible = True
        Me.txt日付From.ReadOnly = False
        Me.txt時間From.Text = ""
        blnSyoriGo = False
        blnFirstSyori = True
        Fkey(F終了) = True
        Fkey(F中止) = True
        Fkey(F印刷) = False
        Fkey(F即印刷) = False
        Fkey(FＰＤＦ) = False
        Fkey(FＣＳＶ) = False
        Fkey(F担当) = True
        Fkey(F設定) = True

        subFkey_Function()

        mblnChk_Cancel = False

    End Sub
#End Region

#Region "画面項目設定処理"
    ''' <summary>
    ''' Applies gudt項目Data to the controls. The loop covers items 1 to 30, but only date, time and
    ''' store have cases, and an item with Flag 0 keeps its designer state. Controls are placed at
    ''' PosY + 6 and at PosX plus the C_Left offsets.
    ''' </summary>
    Private Sub sub画面項目セット処理()

        ' The header title is Memo1 of item 0 with trailing spaces removed.
        gHeaderTitle = RTrim(gudt項目Data(0).mstrMemo1)

        For i As Integer = 1 To CInt(mintMax_項目 / 2)
            Select Case i
                Case C_日付
                    If gudt項目Data(i).mintFlag = 1 Then
                        lbl日付.Left = gudt項目Data(i).mintPosX
                        txt日付From.Left = gudt項目Data(i).mintPosX + C_Left_A
                        lbl日付.Top = gudt項目Data(i).mintPosY + 6
                        txt日付From.Top = gudt項目Data(i).mintPosY + 6
                        txt日付From.TabIndex = gudt項目Data(i).mintIndex
                        txt日付From.TabStop = gudt項目Data(i).mintTabStop
                        lbl日付.Text = gudt項目Data(i).mstrName
                        lbl日付.Visible = True
                        txt日付From.Visible = True
                        lbl日付.Enabled = True
                        txt日付From.Enabled = True
                        txt日付From.ReadOnly = False
                        ' The 0000/00/00 format inserts slashes into the yyyyMMdd number.
                        ' FncGet_Exec reads this text back both with CDate and by removing the
                        ' slashes.
                        txt日付From.Text = VB.Format(gintSTART_Date, "0000/00/00")
                    End If
                Case C_時間
                    If gudt項目Data(i).mintFlag = 1 Then
                        lbl時間.Left = gudt項目Data(i).mintPosX
                        txt時間From.Left = gudt項目Data(i).mintPosX + C_Left_A
                        lbl時間.Top = gudt項目Data(i).mintPosY + 6
                        txt時間From.Top = gudt項目Data(i).mintPosY + 6
                        txt時間From.TabIndex = gudt項目Data(i).mintIndex
                        txt時間From.TabStop = gudt項目Data(i).mintTabStop
                        lbl時間.Text = gudt項目Data(i).mstrName
                        lbl時間.Visible = True
                        txt時間From.Visible = True
                        lbl時間.Enabled = True
                        txt時間From.Enabled = True
                        ' The time box is display-only; FncGet_Exec fills it.
                        txt時間From.ReadOnly = True
                        txt時間From.Text = ""
                    End If
                Case C_店舗
                    If gudt項目Data(i).mintFlag = 1 Then
                        lbl店舗.Left = gudt項目Data(i).mintPosX
                        txt店舗From.Left = gudt項目Data(i).mintPosX + C_Left_A
                        lbl店舗から.Left = gudt項目Data(i).mintPosX + C_Left_B
                        txt店舗To.Left = gudt項目Data(i).mintPosX + C_Left_C
                        lbl店舗.Top = gudt項目Data(i).mintPosY + 6
                        txt店舗From.Top = gudt項目Data(i).mintPosY + 6
                        lbl店舗から.Top = gudt項目Data(i).mintPosY + 6
                        txt店舗To.Top = gudt項目Data(i).mintPosY + 6
                        lbl店舗NmFrom.Left = gudt項目Data(i).mintPosX + C_Left_A
                        lbl店舗NmTo.Left = gudt項目Data(i).mintPosX + C_Left_C
                        lbl店舗Note.Left = gudt項目Data(i).mintPosX + C_Left_A
                        lbl店舗NmFrom.Top = gudt項目Data(i).mintPosY + C_Top_A
                        lbl店舗NmTo.Top = gudt項目Data(i).mintPosY + C_Top_A
                        lbl店舗Note.Top = gudt項目Data(i).mintPosY + C_Top_A
                        cbo店舗From.Top = gudt項目Data(i).mintPosY + 6
                        cbo店舗To.Top = gudt項目Data(i).mintPosY + 6
                        cbo店舗From.Left = gudt項目Data(i).mintPosX + C_Left_E
                        cbo店舗To.Left = gudt項目Data(i).mintPosX + C_Left_F
                        'fields中でもっともインデックスの小さいものがInitial focusオブジェクトとなる
                        If gintIni処理店舗 = 99999 Then
                            ' mTxtBox records the initial-focus box: in all-store mode when the
                            ' store item has tab index 1, and otherwise when it has index 3.
                            If gudt項目Data(i).mintIndex = 1 Then
                                mTxtBox = Me.txt店舗From
                            End If
                        Else
                            If gudt項目Data(i).mintIndex = C_店舗 Then
                                mTxtBox = Me.txt店舗From
                            End If
                        End If

                        txt店舗From.TabIndex = gudt項目Data(i).mintIndex
                        txt店舗From.TabStop = gudt項目Data(i).mintTabStop

                        ' The To box follows From in the tab order.
                        txt店舗To.TabIndex = gudt項目Data(i).mintIndex + 1
                        txt店舗To.TabStop = gudt項目Data(i).mintTabStop

                        lbl店舗.Text = gudt項目Data(i).mstrName
                        lbl店舗.Visible = True
                        lbl店舗NmFrom.Visible = True
                        txt店舗From.Visible = True
                        cbo店舗From.Visible = True
                        lbl店舗.Enabled = True
                        lbl店舗NmFrom.Enabled = True
                        txt店舗From.Enabled = True
                        cbo店舗From.Enabled = True
                        If gudt項目Data(i).mintToTxtFlag = 1 Then
                            lbl店舗NmTo.Visible = True
                            lbl店舗から.Visible = True
                            txt店舗To.Visible = True
                            cbo店舗To.Visible = True
                            lbl店舗NmTo.Enabled = True
                            lbl店舗から.Enabled = True
                            txt店舗To.Enabled = True
                            cbo店舗To.Enabled = True
                        End If


                        ' When enabled, the note takes the place of the name labels.
                        If gudt項目Data(i).mintNoteFlag = 1 Then
                            lbl店舗Note.Visible = True
                            lbl店舗Note.Enabled = True
                            lbl店舗Note.Text = gudt項目Data(i).mstrNoteContents
                            lbl店舗NmFrom.Visible = False
                            lbl店舗NmFrom.Enabled = False
                            lbl店舗NmTo.Visible = False
                            lbl店舗NmTo.Enabled = False
                        End If

                        ' All-store mode fills both boxes with the saved range. Otherwise From is
                        ' disabled, To and both combos are hidden, and both boxes hold the fixed
                        ' store.
                        If gintIni処理店舗 = 99999 Then
                            Me.txt店舗From.Text = gudt項目Data(i).mlngInitFrom
                            Me.txt店舗To.Text = gudt項目Data(i).mlngInitTo
                        Else
                            Me.txt店舗From.Enabled = False
                            cbo店舗From.Visible = False
                            Me.txt店舗To.Visible = False
                            cbo店舗To.Visible = False
                            lbl店舗NmTo.Visible = False
                            lbl店舗から.Visible = False

                            Me.txt店舗From.Text = gintIni処理店舗
                            Me.txt店舗To.Text = gintIni処理店舗
                            lbl店舗NmFrom.Text = fncTenpo_Nm_Get(CInt(Me.txt店舗From.Text))
                        End If

                        ' The control's own byte limit and MaxLength both follow NnsMaxByte, which
                        ' is 5 in the default store line.
                        txt店舗From.NnsMaxByte = gudt項目Data(i).mintNnsMaxByte
                        txt店舗To.NnsMaxByte = gudt項目Data(i).mintNnsMaxByte
                        Me.txt店舗From.MaxLength = gudt項目Data(i).mintNnsMaxByte
                        Me.txt店舗To.MaxLength = gudt項目Data(i).mintNnsMaxByte

                    End If
            End Select
        Next i

    End Sub
#End Region

#Region "画面定義データ"
    ''' <summary>
    ''' Serialized with one element per field. Each item field holds one comma line in the column
    ''' order of Xml名称, and Xml店舗S/Xml店舗E hold the last store range as five-digit text.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml日付 As String
        Public Xml時間 As String
        Public Xml店舗 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入 As String
        Public Xmlメーカー As String
        Public Xmlクラス As String
        Public Xml商品 As String
        Public Xml担当 As String
        Public Xml顧客 As String
        Public Xml客層 As String
        Public Xml酒級 As String
        Public Xmlレジ番号 As String
        Public Xml棚番号 As String
        Public Xml端末番号 As String
        Public Xml区分 As String
        Public Xml振替区分 As String
        Public Xml伝票番号 As String
        Public Xml特売 As String
        Public Xml委託 As String
        Public Xml移動先店舗 As String
        Public Xml年月 As String
        Public Xml伝票日付 As String
        Public Xml入荷日付 As String
        Public Xml発注日付 As String
        Public Xmlダミー1 As String
        Public Xmlダミー2 As String
        Public Xmlダミー3 As String
        Public Xml帳票ヘッダー As String
        Public Xmlラジオボタン1 As String
        Public Xmlラジオボタン2 As String
        Public Xmlプリンター As String
        Public Xml店舗S As String
        Public Xml店舗E As String
    End Structure
#End Region
End Class
