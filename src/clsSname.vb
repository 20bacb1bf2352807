''' <summary>汎用名称マスタ</summary>
Public Class clsSname
    ''' <summary>区分 1：時間帯</summary>
    Private Const C_時間帯 As Integer = 1

    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mintKaisya As Integer

    ''' <summary>時間帯の名称を dtb（TZONE, TZONE_NM）へ読み込む</summary>
    Public Function FncSNAME_DataTable_Get_1(ByVal dtb As DataTable) As Boolean
        ' Rows are added to dtb, not replacing it, so clear it before reading again. The quoted
        ' aliases keep TZONE and TZONE_NM in upper case, which PostgreSQL would otherwise fold to
        ' lower case. The call returns True even when no rows are found.
        Return fncDB_Fill(mcnnMate, dtb, "SELECT SNAME_CD AS ""TZONE"", SNAME_NM AS ""TZONE_NM"" FROM M_SNAME WHERE KAISYA = @p0 AND SNAME_KBN = @p1 ORDER BY SNAME_CD", mintKaisya, C_時間帯) >= 0
    End Function
End Class
