Namespace frmMASTER_GET
    ''' <summary>
    ''' マスタ検索（汎用ヘルプ）。mintInMaster 3：店舗　14：担当者 を会社 mintInKaisya について一覧し、
    ''' Enter かダブルクリックで選んだコードと名称を mlngOutCD・mstrOutNM に返す（mblnOutFlag True）。
    ''' Escape は選ばずに閉じる。条件 1・2 は、フラグが立っているとき 列 mstrInCond_Name（空なら CD）
    ''' が From～To の行だけに絞る。
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Set by the caller before the form is shown; the list is read through this connection
        ''' each time the form opens.
        ''' </summary>
        Public mcnnMate As NpgsqlConnection
        ''' <summary>
        ''' Only 3 and 14 load rows; any other value leaves the table with no columns, so no filter
        ''' is applied and the grid stays empty.
        ''' </summary>
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        ''' <summary>
        ''' Reset on every open and set True only by subSelect, so a close by Escape or the close
        ''' box reports no selection.
        ''' </summary>
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String

        Private WithEvents mdgvList As New DataGridView
        ''' <summary>
        ''' Captured from the other visible form when this one opens and given focus again when it
        ''' hides.
        ''' </summary>
        Private mctlCaller As Control

        Public Sub New()
            Size = New Size(420, 480)
            StartPosition = FormStartPosition.CenterParent
            KeyPreview = True
            ShowInTaskbar = False
            With mdgvList
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False
                .RowHeadersVisible = False
                ' With a single full-row selection, CurrentRow is the row the user picked, which
                ' is what subSelect reads.
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End With
            Controls.Add(mdgvList)
        End Sub

        ''' <summary>開くたびに一覧を読み直す</summary>
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            ' A fresh table on each open keeps rows from an earlier master or company out of the
            ' list.
            Dim dtb As New DataTable
            Dim dvw As DataView

            MyBase.OnVisibleChanged(e)
            ' Windows のように、閉じたら呼出元の入力項目へフォーカスを戻す（Mono は戻さない）。
            ' 呼出元は自分の他に見えている最後の画面（隠れた印刷の画面などが先に残っていることがある）
            If Not Visible Then
                If mctlCaller IsNot Nothing Then mctlCaller.Focus()
                Exit Sub
            End If
            ' The last visible form other than this one in OpenForms is the one that opened the
            ' search; its ActiveControl is the input box to return to.
            mctlCaller = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Visible AndAlso f IsNot Me).ActiveControl
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""
            Select Case mintInMaster
                Case 3
                    Text = "店舗検索"
                    ' subSelect and the row filter read columns CD and NM, so the table filled
                    ' here has to carry those names.
                    Call New clsTenpo With {.mcnnMate = mcnnMate, .mintKAISYA = mintInKaisya}.fncSQL_DataTable_Index_Get(dtb)
                Case 14
                    Text = "担当者検索"
                    ' The quoted aliases keep the upper-case names CD and NM; PostgreSQL would
                    ' fold unquoted aliases to lower case, and subSelect would not find them.
                    fncDB_Fill(mcnnMate, dtb, "SELECT TANTO_CD AS ""CD"", TANTO_NM AS ""NM"" FROM M_TANTO WHERE KAISYA = @p0 ORDER BY TANTO_CD", mintInKaisya)
            End Select
            dvw = dtb.DefaultView
            ' With no columns, a filter naming CD would fail on the missing column, so filtering
            ' is skipped.
            If dtb.Columns.Count > 0 Then
                Dim lstCond As New List(Of String)
                If mblnInCond1_Flag Then lstCond.Add(fncCond(mstrInCond1_Name, mlngInCond1_From, mlngInCond1_To))
                If mblnInCond2_Flag Then lstCond.Add(fncCond(mstrInCond2_Name, mlngInCond2_From, mlngInCond2_To))
                ' With both flags off the join gives an empty string, which shows every row; with
                ' condition 1 on CD from 2 to 4 the filter is "CD >= 2 AND CD <= 4".
                dvw.RowFilter = String.Join(" AND ", lstCond)
            End If
            mdgvList.DataSource = dvw
            ' Focus goes to the grid so that Enter and the arrow keys act on the list straight
            ' away.
            mdgvList.Focus()
        End Sub

        ''' <summary>
        ''' Builds an inclusive range test on one column; an empty name falls back to CD, so ("", 2,
        ''' 4) gives "CD &gt;= 2 AND CD &lt;= 4".
        ''' </summary>
        Private Function fncCond(ByVal strName As String, ByVal lngFrom As Long, ByVal lngTo As Long) As String
            If strName = "" Then strName = "CD"
            Return String.Format("{0} >= {1} AND {0} <= {2}", strName, lngFrom, lngTo)
        End Function

        Private Sub subSelect()
            ' An empty list has no current row: nothing is returned and the form stays open.
            If mdgvList.CurrentRow Is Nothing Then Exit Sub
            mlngOutCD = CLng(mdgvList.CurrentRow.Cells("CD").Value)
            mstrOutNM = CStr(mdgvList.CurrentRow.Cells("NM").Value)
            mblnOutFlag = True
            ' Closing hides the form, which sends OnVisibleChanged down its not-visible branch and
            ' returns focus to the caller.
            Close()
        End Sub

        ''' <summary>
        ''' ProcessCmdKey sees the key before the grid does, so Enter chooses the row instead of
        ''' moving down one, and returning True stops the grid from also handling it.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Enter
                    subSelect()
                    Return True
                Case Keys.Escape
                    ' Closes with mblnOutFlag still False from the reset on open.
                    Close()
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub mdgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles mdgvList.CellDoubleClick
            ' RowIndex is -1 for the column header, so a double-click on a header chooses nothing.
            If e.RowIndex >= 0 Then subSelect()
        End Sub
    End Class
End Namespace
