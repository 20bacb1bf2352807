''' <summary>店舗マスタ</summary>
Public Class clsTenpo
    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mintKAISYA As Integer

    ''' <summary>会社 mintKAISYA の店舗を店舗コード順に dtb（CD, NM）へ読み込む</summary>
    Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        ' Rows are added to dtb, not replacing it, and the call succeeds even with no stores. The
        ' quoted aliases keep CD and NM in upper case.
        Return fncDB_Fill(mcnnMate, dtb, "SELECT TENPO_CD AS ""CD"", TENPO_NM AS ""NM"" FROM M_TENPO WHERE KAISYA = @p0 ORDER BY TENPO_CD", mintKAISYA) >= 0
    End Function
End Class
