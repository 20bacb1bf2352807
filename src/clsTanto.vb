''' <summary>担当者マスタ</summary>
Public Class clsTanto
    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB
    Public mintKAISYA As Integer
    Public mlngCD As Long
    Public mstrTANTO_Name As String
    Public mintPassWord As Integer
    Public mintLevel As Integer

    ''' <summary>会社 mintKAISYA の担当者 mlngCD を読む。登録がなければ False。</summary>
    Public Function fncTANTO_Check() As Boolean
        Dim dtb As New DataTable
        ' Cleared first, so a failed lookup leaves empty or zero values rather than the previous
        ' employee's.
        mstrTANTO_Name = ""
        mintPassWord = 0
        mintLevel = 0
        ' A result below 1 covers both an unknown code and a query error.
        If fncDB_Fill(mcnnMate, dtb, "SELECT TANTO_NM, PASSWORD, TANTO_LEVEL FROM M_TANTO WHERE KAISYA = @p0 AND TANTO_CD = @p1", mintKAISYA, mlngCD) < 1 Then Return False
        mstrTANTO_Name = CStr(dtb.Rows(0)("TANTO_NM"))
        mintPassWord = CInt(dtb.Rows(0)("PASSWORD"))
        mintLevel = CInt(dtb.Rows(0)("TANTO_LEVEL"))
        Return True
    End Function
End Class
