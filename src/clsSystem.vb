''' <summary>システムレコード（会社別）。PRICE8 はシステム再計算フラグ。</summary>
Public Class clsSystem
    Public Structure udtSYSTM
        Public mintKAISYA As Integer
        Public mdecPRICE8 As Decimal
    End Structure

    ''' <summary>fncシステム_変更 で書き込む項目（27：PRICE8）</summary>
    Public Const C_PRICE8 As Integer = 27

    Public mcnnMate As NpgsqlConnection
    Public mobjcommDB As clsCommDB
    ''' <summary>
    ''' Only element 0 is used. Set mintKAISYA before calling fncシステム_get or fncシステム_変更.
    ''' </summary>
    Public mudtSYSTM(0) As udtSYSTM
    ''' <summary>
    ''' Write flags indexed by item number. Only index C_PRICE8 is checked, and subシステム_Clear_All
    ''' resets them all to False.
    ''' </summary>
    Public mbln有効(60) As Boolean

    Public Sub subシステム_Clear_All()
        ReDim mudtSYSTM(0), mbln有効(60)
    End Sub

    ''' <summary>会社 mudtSYSTM(0).mintKAISYA のレコードを読む。なければ False。</summary>
    Public Function fncシステム_get() As Boolean
        Dim dtb As New DataTable
        ' If the company has no record, this returns False and leaves mdecPRICE8 unchanged.
        If fncDB_Fill(mcnnMate, dtb, "SELECT PRICE8 FROM M_SYSTEM WHERE KAISYA = @p0", mudtSYSTM(0).mintKAISYA) < 1 Then Return False
        mudtSYSTM(0).mdecPRICE8 = CDec(dtb.Rows(0)("PRICE8"))
        Return True
    End Function

    ''' <summary>mbln有効 で指定された項目を書き戻す</summary>
    Public Function fncシステム_変更() As Boolean
        ' When the item is not flagged, the method succeeds without touching the database.
        If Not mbln有効(C_PRICE8) Then Return True
        ' Exactly one row must be updated. A missing company record gives 0, an error gives -1,
        ' and both return False.
        Return fncDB_Execute(mcnnMate, "UPDATE M_SYSTEM SET PRICE8 = @p0 WHERE KAISYA = @p1", mudtSYSTM(0).mdecPRICE8, mudtSYSTM(0).mintKAISYA) = 1
    End Function
End Class
