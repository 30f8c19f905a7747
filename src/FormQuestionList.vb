' Numbers the questions held by FormChoice, has BuildPaintData turn them into positioned text
' segments, sizes the picture box and form to fit, and draws the segments when the box paints.
' Each entry from BuildPaintData.Result is a '#'-separated run of segments, and each segment is
' '@'-separated as text, font tag, color, X and Y. Load reads only the coordinates for sizing and
' stores the entries in QuestionListData, which the Paint handler reads.
Imports System.Drawing
Public Class FormQuestionList
    '--------------------------------------------------------------------------------
    Private Question As New List(Of String)
    Private MyFont As Font
    ''' <summary>
    ''' Font tag in a segment's second field that selects the font loaded from file; any other tag
    ''' gets the Meiryo font.
    ''' </summary>
    Private Const MyF As String = "MyF"
    Private QuestionListData As New List(Of String)
    ''' <summary>
    ''' Line unit, added both above and below the largest Y when sizing the picture box.
    ''' </summary>
    Private Const LFU As Single = 22.0F
    Private Const FullWidth As Single = 14.3F   '全角文字のPitch
    Private Const MBar As String = "¥"          'マイナス記号


    '--------------------------------------------------------------------------
    Private Sub FormQuestionList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Question = FormChoice.Question
        Dim WorkList As New List(Of String)                 '問と問題のみのリスト
        Dim Num As Integer = 0

        For Each Kari In Question

            ' Single-digit numbers get a space after 問 so they fill the width of two digits:
            ' question 3 becomes '問 3  ' and question 12 becomes '問12  '.
            If (Num + 1).ToString.Length = 1 Then
                WorkList.Add("問" & " " & (Num + 1).ToString & "  " & Kari)
            Else
                WorkList.Add("問" & (Num + 1).ToString & "  " & Kari)
            End If
            Num += 1
        Next

        Dim MyBPD As New BuildPaintData(WorkList, PicQuestionList)
        Dim ListRetun As List(Of String) = MyBPD.Result( )       '色×文字列【位置】型が戻る

        'Pix計算に使用するList
        Dim PTempX As New List(Of String)                   '文字列
        Dim PTempY As New List(Of String)                   '座標

        ' Collects the X (field 3) and Y (field 4) of every segment in every entry, as strings
        ' compared with the running maxima below.
        For Each item In ListRetun
            Dim LineOnly() As String = item.Split("#")

            For Each Line In LineOnly
                Dim WorkT() As String = Line.Split("@")
                PTempX.Add(WorkT(3))
                PTempY.Add(WorkT(4))
            Next
        Next
        '
        Dim MaxX As Single = 0                               'X座標最大値
        Dim MaxY As Single = 0                               'Y座標最大値

        For Each item In PTempX
            If item > MaxX Then MaxX = item
        Next

        For Each item In PTempY
            If item > MaxY Then MaxY = item
        Next

        ' Two full-width pitches leave room after the segment that starts furthest right.
        PicQuestionList.Width = MaxX + FullWidth * 2
        ' One line unit of margin above and below, so a MaxY of 200 gives a height of 244; the
        ' form then leaves 12 pixels right of and below the box.
        PicQuestionList.Height = LFU + MaxY + LFU
        Me.ClientSize = New Size(PicQuestionList.Location.X + PicQuestionList.Width + 12,
                                 PicQuestionList.Location.Y + PicQuestionList.Height + 12)

        QuestionListData = MyBPD.Result()
        PicQuestionList.Invalidate()
    End Sub

    '--------------------------------------------------------------------------------
    Private Sub PicQuestionList_Paint(sender As Object,
                                      e As System.Windows.Forms.PaintEventArgs) _
                                      Handles PicQuestionList.Paint
        Dim off_X As Single = 10     '左オフセット
        Dim off_Y As Single = 10     '上オフセット
        'off_Y
        If QuestionListData(0).Contains(MBar) Then
            off_Y = 10 * 2
        Else
            off_Y = 10
        End If

        Dim MyFontSize As Single = 10
        Dim MyFont2 As Font

        'フォントの設定
        Dim SetF As New Drawing.Text.PrivateFontCollection
        ' The font file named by FormMain.BaseFontName is loaded from the Parts folder on every
        ' paint, and both fonts are disposed at the end of the handler.
        SetF.AddFontFile(Application.StartupPath & "\Parts\" & FormMain.BaseFontName)
        MyFont = New Font(SetF.Families(0), 12.5F)
        MyFont2 = New Font("メイリオ", MyFontSize)
        '
        '各リストにPaintする
        For Each Kari1 In QuestionListData
            Dim Sprit1() As String = Kari1.Split("#")

            For Each Kari2 In Sprit1
                Dim Workt() As String = Kari2.Split("@")    '文字列の構成要素

                Dim WorkT1 As String = Workt(0)     '文字列
                Dim WorkT2 As String = Workt(1)     'フォント
                Dim F1 As Font

                If WorkT2 = MyF Then       '計算文字用フォント選択
                    F1 = MyFont
                Else
                    F1 = MyFont2                              '通常文字用フォント
                End If

                Dim WorkT3 As String = Workt(2)     '色
                Dim MyB As Brush = Brushes.Black    '黒色用
                '
                Dim PX As Single = off_X + CSng(Workt(3))
                Dim PY As Single = off_Y + CSng(Workt(4))

                e.Graphics.SmoothingMode =
                            Drawing2D.SmoothingMode.HighQuality     'オブジェク散を滑らかにする
                e.Graphics.DrawString(WorkT1, F1, MyB, PX, PY)
            Next
        Next

        SetF.Dispose( )
        '
        MyFont.Dispose( )
        MyFont2.Dispose()
    End Sub


End Class
