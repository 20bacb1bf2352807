''' <summary>共有コネクションでのSQL実行。値はパラメータ @p0, @p1 … で渡す。</summary>
Public Module mdlDB

    Private Function fncCommand(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal objPrm() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(strSQL, cnn)
        For intI As Integer = 0 To objPrm.Length - 1
            cmd.Parameters.AddWithValue("p" & intI, objPrm(intI))
        Next
        Return cmd
    End Function

    ''' <summary>結果を dtb に追加し、行数を返す。エラーのときは -1。</summary>
    Public Function fncDB_Fill(ByVal cnn As NpgsqlConnection, ByVal dtb As DataTable, ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As Integer
        Try
            ' Rows are added to the existing contents of dtb. The return value is the number of
            ' rows added, which callers compare against 0 or 1.
            Using adp As New NpgsqlDataAdapter(fncCommand(cnn, strSQL, objPrm))
                Return adp.Fill(dtb)
            End Using
        Catch ex As Exception
            ' Every exception is swallowed. -1 stays apart from a valid count of 0 rows.
            Return -1
        End Try
    End Function

    ''' <summary>更新系SQLを実行し、対象行数を返す。エラーのときは -1。</summary>
    Public Function fncDB_Execute(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As Integer
        Try
            Using cmd As NpgsqlCommand = fncCommand(cnn, strSQL, objPrm)
                ' Returns the number of rows affected. Callers such as fncシステム_変更 compare it with
                ' an exact count.
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function
End Module
