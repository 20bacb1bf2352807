''' <summary>
''' 共通処理：初期設定ファイル（起動フォルダ\INI\初期設定.xml、Shift_JIS）の読み書き、
''' データベース接続、システム日付、メッセージ、ファイル保存ダイアログ。
''' </summary>
Public Class clsCommDB

    ''' <summary>
    ''' Appended directly to mstrPATH. mstrPATH must be set before the file is read or written, and
    ''' must not end in a backslash.
    ''' </summary>
    Private Const C_初期設定_File As String = "\INI\初期設定.xml"

    ''' <summary>初期設定ファイルの内容</summary>
    Public Structure XmlIni
        Public Xml会社 As String
        Public Xml店舗 As String
        Public Xml名称 As String
        Public Xml端末 As String
        Public Xml端末名称 As String
        Public Xml担当者 As String
        Public Xml複数起動 As String
        Public Xmlオラクル As String
        Public XmlCSV_READ_PATH As String
        Public XmlCSV_READ_PATHLast As String
        Public XmlCSV_READ_Last As String
        Public XmlCSV_WRITE_PATH As String
        Public XmlCSV_WRITE_PATHLast As String
        Public XmlCSV_WRITE_Last As String
        Public XmlEXCEL_PATH As String
        Public XmlPDF_PATH As String
        Public XmlLOG_PATH As String
        Public XmlLOG As String
        Public Xml端末Level As String
        Public Xml担当Level As String
        Public XmlメンテMode As String
        Public Xml実行チェック As String
        Public XmlSuperPassWord As String
        Public XmlPrintNo As String
        Public Xml検索 As String
        Public Xml処理店舗 As String
        Public Xmlプリンター As String
        Public Xml下代表示 As String
    End Structure

    Public mstrPATH As String
    Public Xml初期設定 As XmlIni
    Public mcnnMate As NpgsqlConnection
    ''' <summary>
    ''' Filled by pfcGetSysdate from the database clock, with leading zeros lost through CInt.
    ''' </summary>
    Public mintSYSDATE As Integer       'yyyyMMdd
    Public mintSYSDATE_Time As Integer  'HHmmss
    Public mstrMsg_1 As String
    ''' <summary>0：起動フォルダに作業ファイルを置く　それ以外：LOCALUSER\ユーザーID\ に置く</summary>
    Public gintSYS_TYPE As Integer
    ''' <summary>
    ''' Used by mFrmRptPrint to build the per-user work folder when gintSYS_TYPE is not 0.
    ''' </summary>
    Public gstrUSER_ID As String = Environment.UserName

    Public mstrCSV_Write_Title As String
    Public mstrCSV_Write_Path As String
    Public mstrCSV_Write_Name As String
    Public mstrCSV_Write_Filter As String
    Public mstrCSV_Write_Filter_Chk As String
    Public mstrCSV_Write_File_Name As String
    ''' <summary>0：選択　1：キャンセル　2：拡張子違い　9：エラー</summary>
    Public mintCSV_Write_Status As Integer

    ''' <summary>
    ''' Built once and reused for both reading and writing. The XML root and element names follow
    ''' the XmlIni type and its field names, so renaming a field changes the file format.
    ''' </summary>
    Private mserializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlIni))
    Private mShift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>初期設定ファイルを読む。読めなければ False。</summary>
    Public Function pfc共通開始(ByVal frmCaller As Form) As Boolean
        ' Any failure, such as a missing file or invalid XML, returns False and leaves Xml初期設定 as
        ' it was.
        Try
            Using reader As New System.IO.StreamReader(mstrPATH & C_初期設定_File, mShift_JIS)
                Xml初期設定 = CType(mserializer.Deserialize(reader), XmlIni)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>初期設定ファイルに書き戻す</summary>
    Public Sub psb共通終了()
        ' False means the file is overwritten. Exceptions are not caught here, so a write failure
        ' reaches the caller.
        Using writer As New System.IO.StreamWriter(mstrPATH & C_初期設定_File, False, mShift_JIS)
            mserializer.Serialize(writer, Xml初期設定)
        End Using
    End Sub

    ''' <summary>Xmlオラクル の接続文字列でデータベースに接続する</summary>
    Public Function pfcDBOpen() As Boolean
        Try
            ' The field's text is passed as-is as the Npgsql connection string. On failure,
            ' mcnnMate may still hold the unopened connection.
            mcnnMate = New NpgsqlConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>データベースの日付と時刻を読む</summary>
    Public Function pfcGetSysdate() As Boolean
        Dim dtb As New DataTable
        ' A SELECT without FROM returns exactly one row. Any other count, including the -1 that
        ' signals an error, counts as failure. The time comes from the database server, not from
        ' the terminal.
        If fncDB_Fill(mcnnMate, dtb, "SELECT TO_CHAR(LOCALTIMESTAMP, 'YYYYMMDD') AS D, TO_CHAR(LOCALTIMESTAMP, 'HH24MISS') AS T") <> 1 Then Return False
        mintSYSDATE = CInt(dtb.Rows(0)("D"))
        ' HH24MISS text such as "093015" becomes 93015 when converted.
        mintSYSDATE_Time = CInt(dtb.Rows(0)("T"))
        Return True
    End Function

    ''' <summary>メッセージ番号 intFrom～intTo の最初のメッセージを mstrMsg_1 に入れる</summary>
    Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
        Dim dtb As New DataTable
        mstrMsg_1 = ""
        ' BETWEEN includes both ends, and ORDER BY makes row 0 the lowest message number found. A
        ' result below 1 covers both no match and an error.
        If fncDB_Fill(mcnnMate, dtb, "SELECT MSG_TEXT FROM M_MSG WHERE MSG_NO BETWEEN @p0 AND @p1 ORDER BY MSG_NO", intFrom, intTo) < 1 Then Return False
        mstrMsg_1 = CStr(dtb.Rows(0)("MSG_TEXT"))
        Return True
    End Function

    ''' <summary>保存先を尋ね、mstrCSV_Write_File_Name と mintCSV_Write_Status を設定する</summary>
    Public Function pfcCSV_Write_Main() As Boolean
        ' Cleared first, so any status other than 0 leaves the file name empty.
        mstrCSV_Write_File_Name = ""
        Try
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf UCase(System.IO.Path.GetExtension(dlg.FileName)) <> UCase(mstrCSV_Write_Filter_Chk) Then
                    mintCSV_Write_Status = 2
                Else
                    mstrCSV_Write_File_Name = dlg.FileName
                    mintCSV_Write_Status = 0
                End If
            End Using
        Catch ex As Exception
            ' Any exception, for example a malformed Filter string, ends with status 9 and returns
            ' False.
            mintCSV_Write_Status = 9
        End Try
        Return mintCSV_Write_Status = 0
    End Function
End Class
