Imports System.Text.RegularExpressions
''' <summary>
''' Lays out lines of text for the painters of FormMain and FormQuestionList. Result holds one
''' entry per line; an entry is one record per drawn character, joined by "#", and a record is
''' text@font tag@colour@x@y in the world coordinates of the whole list.
''' </summary>
Public Class BuildPaintData
    '--------------------------------------------------------------------------------
    Private Const LFU As Single = 22.0F         '行の間隔
    Private Const LFH As Single = 11.0F         '分数の分子・分母のずれ
    Private Const MBar As String = "¥"          '分数の横線
    Private Const MyF As String = "MyF"         '計算文字用フォント
    Private Const MeF As String = "MeF"         '通常文字用フォント(メイリオ)
    Private Const Blk As String = "ð"           '既定の色
    Private Const Markers As String = "ðñòóôõ"  '色の記号 Blk,Gry,Blu,Red,Grn,Yel
    ' "[numerator]/denominator", the denominator being digits or a "[...]" group.
    Private ReadOnly Fraction As New Regex("\G\[([^\]]*)\]/(?:\[([^\]]*)\]|([0-9]+))")
    Private SetF As New Drawing.Text.PrivateFontCollection
    Private PaintData As New List(Of String)

    Sub New(ByVal Lines As List(Of String), ByVal Box As PictureBox)
        SetF.AddFontFile(Application.StartupPath & "\Parts\" & FormMain.BaseFontName)
        ' The painters start 10 pixels in; the scroll bar takes 20 at the right, and a 10-pixel
        ' margin is kept before it.
        Dim MaxWidth As Single = Box.Width - 20 - 10 * 2
        Dim Y As Single = 0
        Dim FirstRow As Boolean = True
        Dim PrevFraction As Boolean = False

        For Each Line As String In Lines
            ' Each row is a list of glyphs (text, font tag, colour, x, y offset) and whether it
            ' holds a fraction, which decides its height once the line is laid out.
            Dim Rows As New List(Of List(Of String()))
            Dim RowFraction As New List(Of Boolean)
            Rows.Add(New List(Of String())) : RowFraction.Add(False)
            Dim X As Single = 0
            Dim Colour As String = Blk
            Dim I As Integer = 0
            Do While I < Line.Length
                Dim Ltr As String = Line.Substring(I, 1)
                Dim M As Match = Fraction.Match(Line, I)
                Dim Glyphs As New List(Of String())
                Dim Advance As Single = 0
                If Ltr = vbCr Or Ltr = vbLf Then
                    If Ltr = vbCr And Line.Substring(I + 1).StartsWith(vbLf) Then I += 1
                    Rows.Add(New List(Of String())) : RowFraction.Add(False)
                    X = 0
                ElseIf Markers.Contains(Ltr) Then
                    Colour = Ltr
                ElseIf M.Success Then
                    ' The bar is a run of MBar glyphs as wide as the wider part; numerator and
                    ' denominator are centred over it, LFH above and below the row.
                    Dim Up As String = M.Groups(1).Value
                    Dim Down As String = M.Groups(2).Value & M.Groups(3).Value
                    Dim BarPitch As Single = Pitch(MBar)
                    Dim BarCount As Integer = Math.Ceiling(Math.Max(Width(Up), Width(Down)) / BarPitch)
                    Advance = BarCount * BarPitch
                    For N As Integer = 0 To BarCount - 1
                        Glyphs.Add({MBar, MyF, Colour, N * BarPitch, 0})
                    Next
                    AddCentred(Glyphs, Up, Colour, Advance, -LFH)
                    AddCentred(Glyphs, Down, Colour, Advance, LFH)
                    I += M.Length - 1
                Else
                    Advance = Pitch(Ltr)
                    Glyphs.Add({Ltr, FontTag(Ltr), Colour, 0, 0})
                End If
                If Glyphs.Count > 0 Then
                    ' What would pass the right edge goes on in the next row.
                    If X > 0 And X + Advance > MaxWidth Then
                        Rows.Add(New List(Of String())) : RowFraction.Add(False)
                        X = 0
                    End If
                    If M.Success Then RowFraction(Rows.Count - 1) = True
                    For Each G As String() In Glyphs
                        G(3) = X + CSng(G(3))
                        Rows.Last.Add(G)
                    Next
                    X += Advance
                End If
                I += 1
            Loop

            Dim Records As New List(Of String)
            For R As Integer = 0 To Rows.Count - 1
                ' The first row of all stays at 0: the painters move the whole list down when
                ' entry 0 holds a fraction. Other rows next to a fraction get LFH more room.
                If Not FirstRow Then
                    Y += LFU
                    If RowFraction(R) Then Y += LFH
                    If PrevFraction Then Y += LFH
                End If
                FirstRow = False
                PrevFraction = RowFraction(R)
                For Each G As String() In Rows(R)
                    Records.Add(G(0) & "@" & G(1) & "@" & G(2) & "@" & G(3) & "@" & (Y + CSng(G(4))))
                Next
            Next
            PaintData.Add(String.Join("#", Records))
        Next
        SetF.Dispose()
    End Sub

    Public Function Result() As List(Of String)
        Return PaintData
    End Function

    Private Function FontTag(Ltr As String) As String
        If AscW(Ltr) > 256 Then Return MeF
        Return MyF
    End Function

    Private Function Width(Text As String) As Single
        Width = 0
        For Each C As Char In Text
            Width += Pitch(C)
        Next
    End Function

    ''' <summary>
    ''' Adds Text centred over a bar of BarWidth that starts at 0, DY above or below the row.
    ''' </summary>
    Private Sub AddCentred(Glyphs As List(Of String()), Text As String, Colour As String, BarWidth As Single, DY As Single)
        Dim X As Single = (BarWidth - Width(Text)) / 2
        For Each C As Char In Text
            Glyphs.Add({C, FontTag(C), Colour, X, DY})
            X += Pitch(C)
        Next
    End Sub

    '---------------------------------------------------------------------------------
    Private Function Pitch(Ltr As String) As Single
        Dim PichSize As Single              '文字ピッチ
        Dim MyFont As Font

        Select Case Ltr
            Case " "
                ' A space gets a fixed pitch because typographic measuring gives a lone space no
                ' width.
                PichSize = 10

                Return PichSize

            Case Else
                '
                'Font-指定フォント TbxInput-表示する入力文字列
                '最大幅をMeasureStringで求める
                'MeasureStringは異なる文字なのに同じ幅を返す場合があるため
                '１文字づつ求める

                If AscW(Ltr) > 256 Then     '全角文字
                    ' AscW reads only the first character; above 256 it is measured in Meiryo,
                    ' otherwise in the math font.
                    MyFont = New Font("メイリオ", 10.0!)
                Else
                    ' SetF stays open until the whole list is laid out: measuring with a Font
                    ' whose collection is disposed crashes libgdiplus.
                    MyFont = New Font(SetF.Families(0), 12.5F)
                End If
        End Select

        ' U+3000 (ideographic space) is measured as "あ" so it gets a full-width pitch.
        If AscW(Ltr) = 12288 Then Ltr = "あ"

        PichSize = 10
        Dim BMP As Bitmap
        BMP = New Bitmap(100, 100)
        Dim G As Graphics = Graphics.FromImage(BMP)

        Dim SF As New StringFormat(StringFormat.GenericTypographic)
        Dim Size As SizeF = G.MeasureString(Ltr, MyFont, 1000, SF)
        PichSize = Size.Width
        PichSize = 10 * PichSize   'きりのいい数値になおす
        ' Rounds to one decimal and adds 1: a width of 7.34 becomes 73, then 8.3.
        Dim NUM As Integer = CInt(PichSize)

        PichSize = (NUM / 10.0F) + 1

        Return PichSize

    End Function

End Class
