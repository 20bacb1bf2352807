''' <summary>
''' 集計フォーム（共通部分）。呼出元が subPara_new の後に条件を設定して ShowDialog すると、
''' 表示されるたびに会社 gintIni会社 の行を集計して gudtOutTable_1 に入れ、自分で閉じる。
''' gPara基本(i)：項目 i の範囲条件　gPara取得(i)：項目 i ごとに集計（列 G＋列名）
''' gPara明細(i)：明細 i の合計。集計に失敗したときは gblnCancel が True。
''' </summary>
Public MustInherit Class Frm集計
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This must be an open connection before ShowDialog, because fncDB_Fill runs the query on it
    ''' directly.
    ''' </summary>
    Public gcnnMate As NpgsqlConnection
    Public gintDataTableNo As Integer
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    ''' <summary>
    ''' Set by subRun after every run, and cleared by subPara_new. The caller checks it after
    ''' ShowDialog returns.
    ''' </summary>
    Public gblnCancel As Boolean
    ''' <summary>
    ''' The loop in fnc集計 reads indexes 1 to 60. Index 0 is never used.
    ''' </summary>
    Public gPara基本(60) As udtPara基本
    Public gPara取得(60) As udtPara取得
    Public gPara明細(60) As udtPara取得
    ''' <summary>
    ''' Replaced with a new table on every run, so results never pile up across runs.
    ''' </summary>
    Public gudtOutTable_1 As New DataTable

    ''' <summary>集計するテーブルと日付の列</summary>
    Protected MustOverride ReadOnly Property mstrTable As String
    Protected MustOverride ReadOnly Property mstrDate列 As String
    ''' <summary>取得項目 i の列（Nothing は対象外）</summary>
    Protected MustOverride Function fnc取得列(ByVal intI As Integer) As String
    ''' <summary>明細 i の列（Nothing は対象外）</summary>
    Protected MustOverride Function fnc明細列(ByVal intI As Integer) As String

    Public Sub New()
        ShowInTaskbar = False
        Text = "集計中"
    End Sub

    ''' <summary>
    ''' ReDim sets every flag and range back to False or 0. Call this before setting the conditions
    ''' for each run, or the previous run's conditions stay in effect.
    ''' </summary>
    Public Sub subPara_new()
        ReDim gPara基本(60), gPara取得(60), gPara明細(60)
        gblnCancel = False
    End Sub

    ''' <summary>Shown は最初の表示だけなので、表示されるたびに起きる VisibleChanged で集計する</summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' BeginInvoke runs the query only after the show has finished and the modal loop is
        ' running. Setting DialogResult from subRun can then end ShowDialog.
        If Visible Then BeginInvoke(New MethodInvoker(AddressOf subRun))
    End Sub

    Private Sub subRun()
        ' gblnCancel is set before the form closes, so the caller sees it as soon as ShowDialog
        ' returns.
        gblnCancel = Not fnc集計()
        ' Close ではなく DialogResult で閉じる：Mono は別のモーダル画面（F5 のプレビューなど）が作業中だと Close を受け付けない
        DialogResult = DialogResult.OK
    End Sub

    Private Function fnc集計() As Boolean
        Dim strSelect As String = ""
        Dim strGroup As String = ""
        Dim strWhere As String = "KAISYA = @p0"
        Dim objPrm As New List(Of Object) From {gintIni会社}
        Dim str列 As String

        For intI As Integer = 1 To 60
            If gPara基本(intI).blnWhereFlag Then
                ' Item 1 always filters on the subclass's date column. Every other item filters on
                ' the column that the subclass returns for it as a grouping column.
                str列 = If(intI = 1, mstrDate列, fnc取得列(intI))
                ' The placeholder numbers are taken from objPrm.Count before the two values are
                ' added, so each name matches its list position. @p0 is the company, the first
                ' range uses @p1 and @p2, and the next uses @p3 and @p4.
                strWhere &= String.Format(" AND {0} BETWEEN @p{1} AND @p{2}", str列, objPrm.Count, objPrm.Count + 1)
                objPrm.Add(gPara基本(intI).lngFrom)
                objPrm.Add(gPara基本(intI).lngTo)
            End If
            str列 = fnc取得列(intI)
            If gPara取得(intI).blnGetFlag AndAlso str列 IsNot Nothing Then
                ' The grouped column gets a G prefix, for example TENPO AS GTENPO, so its name in
                ' gudtOutTable_1 is told apart from the summed detail columns.
                strSelect &= String.Format(", {0} AS G{0}", str列)
                strGroup &= ", " & str列
            End If
            str列 = fnc明細列(intI)
            If gPara明細(intI).blnGetFlag AndAlso str列 IsNot Nothing Then
                ' With no GROUP BY, a sum over no matching rows is NULL. COALESCE turns it into 0.
                strSelect &= String.Format(", COALESCE(SUM({0}), 0) AS {0}", str列)
            End If
        Next

        gudtOutTable_1 = New DataTable
        ' Each part was added with a leading ", ". Mid from position 3 removes the first one.
        Dim strSQL As String = "SELECT " & Mid(strSelect, 3) & " FROM " & mstrTable & " WHERE " & strWhere
        If strGroup <> "" Then strSQL &= " GROUP BY " & Mid(strGroup, 3)
        ' fncDB_Fill returns -1 only on error. A result with zero rows still counts as success.
        Return fncDB_Fill(gcnnMate, gudtOutTable_1, strSQL, objPrm.ToArray()) >= 0
    End Function
End Class

''' <summary>売上の集計（店舗 3、明細 1 客数・2 個数・5 売上金額）</summary>
Public Class Frm集計合計
    Inherits Frm集計

    ''' <summary>
    ''' Item 1's range is applied to this column.
    ''' </summary>
    Protected Overrides ReadOnly Property mstrTable As String = "T_URIAGE"
    Protected Overrides ReadOnly Property mstrDate列 As String = "URI_DATE"

    Protected Overrides Function fnc取得列(ByVal intI As Integer) As String
        ' Item 3 is the only item with a column here, so it is the only one that can filter on a
        ' column other than the date or be grouped.
        Return If(intI = 3, "TENPO", Nothing)
    End Function

    Protected Overrides Function fnc明細列(ByVal intI As Integer) As String
        Select Case intI
            ' Details 1, 2 and 5 map to columns. Every other detail index returns Nothing, and
            ' fnc集計 skips it even when its flag is set.
            Case 1 : Return "URI_ALL_KSUU"
            Case 2 : Return "URI_ALL_KOSU"
            Case 5 : Return "URI_ALL_URKEI"
        End Select
        Return Nothing
    End Function
End Class

''' <summary>予算の集計（店舗 3・取得 30、明細 4 予算金額）</summary>
Public Class Frm集計明細
    Inherits Frm集計

    Protected Overrides ReadOnly Property mstrTable As String = "T_YOSAN"
    Protected Overrides ReadOnly Property mstrDate列 As String = "YOS_DATE"

    Protected Overrides Function fnc取得列(ByVal intI As Integer) As String
        ' Items 3 and 30 both resolve to TENPO, so either one can filter on the store or group by
        ' it.
        Return If(intI = 3 Or intI = 30, "TENPO", Nothing)
    End Function

    Protected Overrides Function fnc明細列(ByVal intI As Integer) As String
        ' Only detail 4 is summed for this table.
        Return If(intI = 4, "YOS_TEN_URKEI", Nothing)
    End Function
End Class
