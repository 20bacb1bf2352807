'******************************************************************************
' MT2517 リアル店舗別売上状況 共通変数
'******************************************************************************
Public Module mdlMT2517

#Region "構造体"
    ''' <summary>画面定義XMLの項目レコード（sub各項目定義変換処理の項目順）</summary>
    Public Structure udt項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    Public Structure udt帳票ヘッダー項目Data
        Public mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Public mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Public mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Public mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Public mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Public mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure

    Public Structure udtラジオボタン項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintRbnFlag1, mintRbnFlag2, mintRbnFlag3, mintRbnFlag4 As Integer
        Public mstrSumNm1, mstrSumNm2, mstrSumNm3, mstrSumNm4 As String
        Public mstrRbnNm1, mstrRbnNm2, mstrRbnNm3, mstrRbnNm4 As String
        Public mintLocationX, mintLocationY, mintSizeWidth, mintSizeHeight As Integer
    End Structure

    ''' <summary>集計条件（項目インデックス別の範囲）</summary>
    Public Structure udtPara基本
        ''' <summary>
        ''' With blnWhereFlag set, Frm集計 filters the item's column to lngFrom through lngTo, both
        ''' ends included.
        ''' </summary>
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer
    End Structure

    ''' <summary>集計の取得項目・明細項目の指定</summary>
    Public Structure udtPara取得
        ''' <summary>
        ''' Frm集計 uses this one flag for both the grouping items and the summed detail items.
        ''' </summary>
        Public blnGetFlag As Boolean
    End Structure
#End Region

#Region "プログラム情報"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Shown in the settings dialog title.
    ''' </summary>
    Public gstrPGMID As String = "MT2517"
    Public gHeaderTitle As String
    ''' <summary>
    ''' Empty means (なし). It takes priority over gstrIniプリンター for direct printing, and FrmMT2517_設定
    ''' copies it into each screen definition.
    ''' </summary>
    Public gstrPrinterNm As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintMode As Integer
    ''' <summary>
    ''' In mFrmRptPrint, any other value does nothing and the form just closes.
    ''' </summary>
    Public gintPrintType As Integer '印字区分（１：手動印字　２：自動印字　３：ＰＤＦ出力）
    Public blnSyoriGo As Boolean
    Public blnFirstSyori As Boolean
    Public gcntFP As cntFkeyPanel.cntFkeyPanel
#End Region

#Region "初期設定ファイルの値"
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni下代表示 As Integer
#End Region

#Region "ファンクションキーの色"
    Public gcolB表示 As Color = Color.LightGreen
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightSkyBlue
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Wheat
    Public gcolFＣＳＶ As Color = Color.Black
#End Region

#Region "画面定義・集計データ"
    ''' <summary>
    ''' Indexes 0 to 60, the same range as the condition arrays in Frm集計.
    ''' </summary>
    Public gudt項目Data(60) As udt項目Data
    Public gudt帳票ヘッダー項目Data(1) As udt帳票ヘッダー項目Data
    Public gudtラジオボタン項目Data(2) As udtラジオボタン項目Data
    ''' <summary>
    ''' Has the same shape as Frm集計.gPara基本, with 61 range records indexed by item.
    ''' </summary>
    Public gPara基本明細(60) As udtPara基本

    Public gdtbMain As New DataTable
    Public gdtbTenpo As New DataTable
    Public gdtbSname As New DataTable

    Public gdecKYAKU As Decimal
    Public gdecKOSU As Decimal
    Public gdecKINGAKU As Decimal
    Public gdecWUKEI As Decimal
    Public gdecYUKEI As Decimal
    Public gdecYOSAN As Decimal
#End Region

#Region "共通オブジェクト"
    ''' <summary>
    ''' Created when the module is first used. Each is a single instance shared by the whole
    ''' program.
    ''' </summary>
    Public gobjCommDB As New clsCommDB
    Public gobjTenpo As New clsTenpo
    Public gobjtanto As New clsTanto
    Public gobjSystm As New clsSystem
    Public gobjSname As New clsSname
    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET
    ''' <summary>
    ''' Each aggregation form is one reused instance. Call subPara_new before setting the conditions
    ''' for each ShowDialog, because they persist between runs.
    ''' </summary>
    Public gFrm集計合計 As New Frm集計合計
    Public gFrm集計明細 As New Frm集計明細
    ''' <summary>
    ''' A single reused dialog. Its OnVisibleChanged clears the result and the text on every show.
    ''' </summary>
    Public gobjPassWord As New FrmPassWord
#End Region

End Module
