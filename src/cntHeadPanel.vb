Namespace cntHeadPanel
    ''' <summary>
    ''' ヘッダーパネル。mcntHP_NAME：0 タイトル　1 店舗名　2 バージョン　3/4 5/6 7/8 見出しと値
    ''' （店舗・端末・担当者）　9 担当者名またはメッセージ
    ''' </summary>
    Public Class cntHeadPanel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Set the entries, then call mcntHP_Disp. The labels do not follow the array on their own.
        ''' </summary>
        Public mcntHP_NAME(9) As String
        Private mlblName(9) As Label

        Public Sub New()
            ' The rectangles are listed in the same order as the mcntHP_NAME indexes 0 to 9.
            Dim rctPos() As Rectangle = {
                New Rectangle(260, 8, 500, 40), New Rectangle(8, 8, 248, 24), New Rectangle(860, 8, 148, 24),
                New Rectangle(8, 36, 80, 22), New Rectangle(88, 36, 70, 22), New Rectangle(160, 36, 80, 22),
                New Rectangle(240, 36, 60, 22), New Rectangle(764, 36, 70, 22), New Rectangle(834, 36, 60, 22),
                New Rectangle(764, 60, 244, 30)}
            BackColor = Color.FromArgb(192, 192, 255)
            For intI As Integer = 0 To 9
                mlblName(intI) = New Label With {.Bounds = rctPos(intI), .TextAlign = ContentAlignment.MiddleLeft}
                Controls.Add(mlblName(intI))
            Next
            ' The title uses the panel's font family at 18 pt bold, centred.
            mlblName(0).Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
            mlblName(0).TextAlign = ContentAlignment.MiddleCenter
        End Sub

        Public Sub mcntHP_Init()
            ' ReDim empties all ten entries, so every label shows blank.
            ReDim mcntHP_NAME(9)
            mcntHP_Disp()
        End Sub

        ''' <summary>
        ''' Copies all ten entries on every call.
        ''' </summary>
        Public Sub mcntHP_Disp()
            For intI As Integer = 0 To 9
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
        End Sub
    End Class
End Namespace
