' Runs a step-by-step quiz on simplifying linear expressions. BtnStart takes the next expression
' from the list read from FormChoice, and LinearExpression turns it into parallel Hint and Answer
' lists. Each BtnNext then shows one hint and one masked step that the user must type. Process and
' Advice hold the raw lines; after every change BuildPaintData rebuilds them into ProcessData and
' AdviceData, which the two Paint handlers draw item by item at a scroll offset. A correct answer,
' a skip or a second miss on the last step all go through CorrectAnswerHandling. The last step
' leads to EndHandling, which underlines the final answer and adds the stage totals to
' Parts\result.txt.
Imports System.IO
Imports System.Drawing.Drawing2D

Public Class FormMain
    '共有変数
    Dim Question As New List(Of String) '全ての式が入る
    Dim Stage As Integer '選ばれたステージ

    '私有変数
    Dim QNumber As Integer
    ''' <summary>
    ''' Per-step hints from LinearExpression. The entry after the final step is the text "end",
    ''' which the handlers test through Hint(Odr + 1) to recognise the last step.
    ''' </summary>
    Dim Hint As New List(Of String)
    ''' <summary>
    ''' Expected input for each step, indexed by Odr like Hint. At the index where Hint holds "end",
    ''' it holds the final answer line that EndHandling draws.
    ''' </summary>
    Dim Answer As New List(Of String)
    ''' <summary>
    ''' Raw advice lines, each prefixed with a circled number; AdviceData holds their paint data.
    ''' </summary>
    Dim Advice As New List(Of String)
    Dim AdviceData As New List(Of String)
    ''' <summary>
    ''' Raw lines of the worked solution: the question, then one "=" line per step. ProcessData is
    ''' what BuildPaintData returns for them.
    ''' </summary>
    Dim Process As New List(Of String)
    Dim ProcessData As New List(Of String)
    ''' <summary>
    ''' Index of the current step. BtnStart sets it to -1 so that the first BtnNext makes it 0.
    ''' </summary>
    Dim Odr As Integer
    Dim AdviceNumber As Integer
    ''' <summary>
    ''' Questions finished without the answer being revealed in red; the count is added to the
    ''' result file when the stage ends.
    ''' </summary>
    Dim CorrectAnsCount As Integer
    ''' <summary>
    ''' Wrong tries on the current step, reset by BtnStart and whenever a non-final step is passed.
    ''' </summary>
    Dim InCorrectAnsCount As Integer
    Dim ForcedNext As Boolean
    ''' <summary>
    ''' False until a question has started; while it is False the process pane paints blank.
    ''' </summary>
    Dim Permit As Boolean
    Dim GraphicsClear As Boolean
    ''' <summary>
    ''' OY and OYAdvice are zero or negative and are applied as a translation, so the content moves
    ''' up as the user scrolls.
    ''' </summary>
    Dim OX, OY, OYAdvice As Single
    ''' <summary>
    ''' Pane height minus content height, which is negative only when the content overflows the
    ''' pane.
    ''' </summary>
    Dim MaxOY, MaxOYAdvice As Single
    ''' <summary>
    ''' Both spacings are added to the content height in GetWorldHeight, and LFU also sets how far
    ''' below the final answer its underline sits.
    ''' </summary>
    Const LFU = 22 '間隔
    Const LFH = 11 '間隔
    Const MBar = "¥" '新たな行より以降のデータ
    Const Blk = "ð" '記号*から*へのデータ
    Const Gry = "ñ" '記号*から*へのデータ
    Const Blu = "ò" '記号*から*へのデータ
    Const Red = "ó" '記号*から*へのデータ
    Const Grn = "ô" '記号*から*へのデータ:代入,負記号
    Const Yel = "õ" '記号*から*へのデータ
    Public Const BaseFontName As String = "MathAppli.ttf"
    Const MyF As String = "MyF"
    ''' <summary>
    ''' Width and y position of the underline under the final answer; EndHandling measures them and
    ''' PicProcess_Paint reads them.
    ''' </summary>
    Dim KotaeLineMeasure As Single
    Dim KotaeLineYL As Single
    Dim MouseValue As Integer
    Dim MyFont As Font

    ''' <summary>
    ''' Set when the final answer is revealed after two misses. It colours the underline crimson and
    ''' keeps the question out of CorrectAnsCount.
    ''' </summary>
    Public RedAnswer As Boolean
    ' The answer box's font comes from this collection, so it stays open while the form lives.
    Dim AnswerPFC As New System.Drawing.Text.PrivateFontCollection()
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '1.フォント
        ' The font file must exist under Parts; Families(0) is the single family it adds.
        AnswerPFC.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        ' 13-point font for the answer box. The paint handlers later reassign the MyFont field,
        ' but TxtMyAns keeps the instance it was given here.
        MyFont = New Font(AnswerPFC.Families(0), 13)

        '2.メインフォームコントロールの初期設置
        Dim Margine As Integer = 12
        '2.1.出題ボタンの初期設置
        BtnStart.Location = New Point(Margine, 40)
        '2.2.計算過程ラベルの初期設置
        LblProcess.Location = New Point(Margine, BtnStart.Location.Y + BtnStart.Height + Margine)
        '2.3.計算過程Pic.の初期設置
        PicProcess.Location = New Point(Margine, LblProcess.Location.Y + LblProcess.Height)
        ' Each scroll bar is made a child of its picture box and pinned inside the right border,
        ' so the mouse-wheel handler can find it among the box's Controls.
        PicProcess.BorderStyle = BorderStyle.FixedSingle
        VSBProcess.Parent = PicProcess
        VSBProcess.Size = New Size(20, PicProcess.Height - 2)
        VSBProcess.Location = New Point(PicProcess.Width - VSBProcess.Width - 1, 1)
        VSBProcess.Enabled = False
        '2.4.アドバイスラベルの初期設置
        LblAdvice.Location = New Point(PicProcess.Location.X + PicProcess.Width + Margine, LblProcess.Location.Y)
        '2.5.アドバイスPic.の初期設置
        PicAdvice.Location = New Point(LblAdvice.Location.X, LblAdvice.Location.Y + LblAdvice.Height)
        PicAdvice.BorderStyle = BorderStyle.FixedSingle
        VSBAdvice.Parent = PicAdvice
        VSBAdvice.Size = New Size(20, PicAdvice.Height - 2)
        VSBAdvice.Location = New Point(PicAdvice.Width - VSBAdvice.Width - 1, 1)
        VSBAdvice.Enabled = False
        '2.6.次へボタンの初期設置
        BtnNext.Location = New Point(PicAdvice.Location.X, PicAdvice.Location.Y + PicAdvice.Height + Margine)
        '2.7.解答欄ラベルの初期設置
        LblAnswerColumn.Location = New Point(BtnNext.Location.X, BtnNext.Location.Y + BtnNext.Height + Margine)
        '2.8.残り文字数の初期設置
        LblRemain.Location = New Point(LblAnswerColumn.Location.X + LblAnswerColumn.Width, LblAnswerColumn.Location.Y)
        '2.9.自分の解答欄の初期設置
        With TxtMyAns
            .Location = New Point(LblAnswerColumn.Location.X, LblAnswerColumn.Location.Y + LblAnswerColumn.Height)
            .Size = New Size(222, 27)
            .Font = MyFont
        End With
        '2.10.解答ボタンとスルーボタンの初期設置
        BtnJudge.Location = New Point(TxtMyAns.Location.X, TxtMyAns.Location.Y + TxtMyAns.Height + Margine)
        BtnThrough.Location = New Point(BtnJudge.Location.X + BtnJudge.Width + Margine, BtnJudge.Location.Y)
        '2,11.計算過程の高さの調整
        PicProcess.Height = BtnJudge.Location.Y + BtnJudge.Height - PicProcess.Location.Y
        ' PicProcess is stretched so its bottom lines up with BtnJudge, and its bar is resized to
        ' match. The client size set below depends on this height.
        VSBProcess.Height = PicProcess.Height - 2
        '2.12.問題番号ラベルの調整
        LblNowQuestionNumber.Text = ""
        '2.13.フォームの高さの調整
        Me.ClientSize = New Size(PicAdvice.Location.X + PicAdvice.Width + Margine, PicProcess.Location.Y + PicProcess.Height + Margine)

        '3.Resultファイルの確認とメニュー項目の有効・無効
        If Not File.Exists(Application.StartupPath & "\Parts\result.txt") Then
            ' The score menu items are usable only while the result file exists.
            TSMI今までの成績.Enabled = False
            TSMI成績のクリア.Enabled = False
        Else
            TSMI今までの成績.Enabled = True
            TSMI成績のクリア.Enabled = True
        End If
    End Sub

    Private Sub FormMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '1.共有データ
        Question = FormChoice.Question
        ' The question list and stage are read from FormChoice when this form first appears.
        Stage = FormChoice.Stage

        '2.コントロール
        BtnNext.Enabled = False
        ' Every input control stays disabled until BtnStart and BtnNext enable them in turn.
        BtnJudge.Enabled = False
        BtnThrough.Enabled = False
        LblAnswerColumn.Enabled = False
        LblRemain.Text = ""
        '2.1.自分の解答欄
        With TxtMyAns
            ' No question has started yet, so neither paint handler has replaced MyFont, and it is
            ' still the 13-point answer font.
            .Font = MyFont
            .Enabled = False
            .Text = ""
        End With
    End Sub

    Private Sub PicProcess_Paint(sender As Object, e As PaintEventArgs) Handles PicProcess.Paint
        ' Before the first question only the background is drawn; ProcessData is empty then, and
        ' indexing ProcessData(0) below would fail.
        If Permit = False Then
            e.Graphics.Clear(SystemColors.Window)
        Else
            If GraphicsClear = True Then
                e.Graphics.Clear(SystemColors.Window)
                GraphicsClear = False
            Else
                ' Translating by a negative OY moves the whole drawing up by the scrolled amount.
                If OY < 0 Then
                    e.Graphics.TranslateTransform(0, OY)
                End If
                If OX < 0 Then
                    e.Graphics.TranslateTransform(OX, 0)
                End If

                '2.描画
                '   共通の設定
                Dim AX, AY As Single
                AX = 10
                AY = 10
                '1.行間
                If ProcessData(0).Contains(MBar) Then
                    AY = 20
                Else
                    AY = 10 '1.0行
                End If
                '2.文字幅
                Dim FontSize As Single = 10
                ' LTT is 1 at size 10, so the stored coordinates are used directly as pixels.
                Dim LTT As Single = FontSize / 10

                Dim PFC As New System.Drawing.Text.PrivateFontCollection()
                PFC.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
                ' Each paint builds its own font collection and 12.5-point font and disposes both
                ' at the end, replacing the MyFont field every time.
                MyFont = New Font(PFC.Families(0), 12.5)
                Dim Font1 As New Font("メイリオ", FontSize)
                '   1ページずつの処理
                For Each Data As String In ProcessData
                    '1.split
                    Dim EachData() As String = Data.Split("#"c)
                    '2.描画
                    For Each LTR As String In EachData
                        '2.1.LTR
                        Dim PlusData() As String = LTR.Split("@"c)
                        ' Each entry is split by '#' into items, and each item is split by '@'
                        ' into text, font tag, colour marker, x and y. Items tagged MyF use the
                        ' math font; all others use Font1.
                        Dim Ltrs As String = PlusData(0)
                        '2.2.Font
                        Dim F1 As Font
                        If PlusData(1) = MyF Then
                            F1 = MyFont
                        Else
                            F1 = Font1
                        End If
                        '2.3.Brush
                        Dim Colors As String = PlusData(2)
                        ' An unrecognised colour marker leaves the brush black.
                        Dim MBrush As Brush = Brushes.Black
                        Select Case Colors
                            Case Blk
                                MBrush = Brushes.Black
                            Case Gry
                                MBrush = Brushes.Gray
                            Case Blu
                                MBrush = Brushes.Blue
                            Case Red
                                MBrush = Brushes.Crimson
                            Case Grn
                                MBrush = Brushes.LimeGreen
                            Case Yel
                                MBrush = Brushes.Yellow
                        End Select
                        '2.4.Location
                        Dim NowOX, NowOY As Single
                        NowOX = AX + LTT * CSng(PlusData(3))
                        ' IndexOf finds the first equal string, so the question entry, and any
                        ' later entry equal to it, is nudged 5 px right.
                        If ProcessData.IndexOf(Data) = 0 Then
                            NowOX += 5
                        End If
                        NowOY = AY + LTT * CSng(PlusData(4))
                        '2.5.RenderingModeの設定
                        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                        '2.5.描画
                        e.Graphics.DrawString(Ltrs, F1, MBrush, NowOX, NowOY)
                    Next

                    ' Any entry containing 答 gets an underline from AX+45 to
                    ' AX+KotaeLineMeasure+55 at KotaeLineYL+AY. For example, a measure of 54.3
                    ' with AX 10 gives a line from x 55 to x 119.
                    If Data.Contains("答") Then
                        Dim Pn1, Pn2 As Point
                        Dim PX As Integer = 5
                        Pn1 = New Point(-PX + AX + 50, KotaeLineYL + AY)
                        Pn2 = New Point(CInt(AX + KotaeLineMeasure) + 50 + PX, KotaeLineYL + AY)
                        If RedAnswer = True Then
                            e.Graphics.DrawLine(Pens.Crimson, Pn1, Pn2)
                        Else
                            e.Graphics.DrawLine(Pens.Black, Pn1, Pn2)
                        End If
                    End If
                Next
                PFC.Dispose()
                MyFont.Dispose()
                Font1.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Content height is the y field of the last item in the last entry, plus LFH, LFU and 10, so a
    ''' y of 300 gives 343. This assumes that item is the lowest one drawn and that the list is not
    ''' empty.
    ''' </summary>
    Private Function GetWorldHeight(ByVal Data As List(Of String)) As Single
        Dim MoreInfoData() As String = Data.Last.Split("#"c)
        Dim InfoData() As String = MoreInfoData.Last.Split("@"c)
        GetWorldHeight = CSng(InfoData(4)) + LFH + LFU + 10
        Return GetWorldHeight
    End Function

    Private Sub SetVSBProcess()
        ' A pane 250 high with content 343 high gives MaxOY -93.
        MaxOY = PicProcess.Height - GetWorldHeight(ProcessData)

        If MaxOY < 0 Then
            ' On overflow the view jumps to the bottom so the newest line shows. When the content
            ' fits, the bar is disabled but OY keeps its earlier value.
            OY = MaxOY
            VSBProcess.Enabled = True
            VSBProcess.Value = VSBProcess.Maximum
        Else
            VSBProcess.Enabled = False
        End If
    End Sub

    Private Sub SetVSBAdvice()
        MaxOYAdvice = PicAdvice.Height - GetWorldHeight(AdviceData)

        If MaxOYAdvice < 0 Then
            ' Same rule as SetVSBProcess, applied to the advice pane.
            OYAdvice = MaxOYAdvice
            VSBAdvice.Enabled = True
            VSBAdvice.Value = VSBAdvice.Maximum
        Else
            VSBAdvice.Enabled = False
        End If
    End Sub

    Private Sub VSBProcess_Scroll(sender As Object, e As ScrollEventArgs) Handles VSBProcess.Scroll
        ' The bar value maps linearly onto the offset: with Maximum 100 and MaxOY -93, a value of
        ' 50 gives OY -46.5.
        OY = VSBProcess.Value * MaxOY / VSBProcess.Maximum
        PicProcess.Invalidate()
    End Sub

    Private Sub VSBAdvice_Scroll(sender As Object, e As ScrollEventArgs) Handles VSBAdvice.Scroll
        OYAdvice = VSBAdvice.Value * MaxOYAdvice / VSBAdvice.Maximum
        PicAdvice.Invalidate()
    End Sub

    Private Sub PictureBox_MouseWheel(sender As Object, e As MouseEventArgs) Handles PicProcess.MouseWheel, PicAdvice.MouseWheel
        ' The bar is looked up among the sender's child controls, which relies on Load having
        ' parented each bar to its picture box.
        Dim ThisPic As PictureBox = CType(sender, PictureBox)
        Dim VSB As New VScrollBar
        For Each Unit As Control In ThisPic.Controls
            If TypeOf Unit Is VScrollBar Then
                VSB = CType(Unit, VScrollBar)
            End If
        Next
        If VSB.Enabled = False Then
            Exit Sub
        End If

        MouseValue = VSB.Value
        ' Each wheel notch moves the bar 5 units, up for a positive Delta, and the value is
        ' clamped to the bar's range before it is set.
        If e.Delta > 0 Then
            MouseValue -= 5
        Else
            MouseValue += 5
        End If
        If MouseValue >= VSB.Maximum Then
            MouseValue = VSB.Maximum
        End If
        If MouseValue <= VSB.Minimum Then
            MouseValue = VSB.Minimum
        End If
        VSB.Value = MouseValue

        ' The offset is recomputed with the same mapping as the Scroll handlers, because setting
        ' Value in code does not raise Scroll.
        If VSB Is VSBProcess Then
            OY = VSBProcess.Value * MaxOY / VSBProcess.Maximum
        Else
            OYAdvice = VSBAdvice.Value * MaxOYAdvice / VSBAdvice.Maximum
        End If

        ThisPic.Invalidate()
    End Sub

    Private Sub PicAdvice_Paint(sender As Object, e As PaintEventArgs) Handles PicAdvice.Paint
        ' Nothing is drawn until the first hint exists, since AdviceData(0) below needs a
        ' non-empty list.
        If AdviceData.Count = 0 Then
            Exit Sub
        End If
        If GraphicsClear = True Then
            e.Graphics.Clear(SystemColors.Window)
            GraphicsClear = False
        Else
            If OYAdvice < 0 Then
                e.Graphics.TranslateTransform(0, OYAdvice)
            End If

            '2.描画
            '   共通の設定
            Dim AX, AY As Single
            ' Same layout rules as the process pane, but without the extra indent for the first
            ' entry and without the underline.
            AX = 10
            AY = 10
            '1.行間
            If AdviceData(0).Contains(MBar) Then
                AY = 20
            End If
            '2.文字幅
            Dim FontSize As Single = 10
            Dim LTT As Single = FontSize / 10

            Dim PFC As New System.Drawing.Text.PrivateFontCollection()
            PFC.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
            MyFont = New Font(PFC.Families(0), 12.5)
            Dim Font1 As New Font("メイリオ", FontSize)
            '   1ページずつの処理
            For Each Data As String In AdviceData
                '1.split
                Dim EachData() As String = Data.Split("#"c)
                '2.描画
                For Each LTR As String In EachData
                    '2.1.LTR
                    Dim PlusData() As String = LTR.Split("@"c)
                    Dim Ltrs As String = PlusData(0)
                    '2.2.Font
                    Dim F1 As Font
                    If PlusData(1) = MyF Then
                        F1 = MyFont
                    Else
                        F1 = Font1
                    End If
                    '2.3.Brush
                    Dim Colors As String = PlusData(2)
                    Dim MBrush As Brush
                    Select Case Colors
                        Case Blk
                            MBrush = Brushes.Black
                        Case Gry
                            MBrush = Brushes.Gray
                        Case Blu
                            MBrush = Brushes.Blue
                        Case Red
                            MBrush = Brushes.Crimson
                        Case Grn
                            MBrush = Brushes.LimeGreen
                        ' Unlike the process pane, any marker not matched above falls through to
                        ' yellow here.
                        Case Else
                            MBrush = Brushes.Yellow
                    End Select
                    '2.4.Location
                    Dim NowOX, NowOY As Single
                    NowOX = AX + LTT * CSng(PlusData(3))
                    NowOY = AY + LTT * CSng(PlusData(4))
                    '2.5.RenderingModeの設定
                    e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                    '2.5.描画
                    e.Graphics.DrawString(Ltrs, F1, MBrush, NowOX, NowOY)
                Next

            Next
            PFC.Dispose()
            MyFont.Dispose()
            Font1.Dispose()
        End If
    End Sub

    Private Sub BtnStart_Click(sender As Object, e As EventArgs) Handles BtnStart.Click
        'データのクリア
        Process.Clear()
        ' Both panes are cleared and their offsets reset to zero before the next question is
        ' loaded.
        ProcessData.Clear()
        PicProcess.Invalidate()
        Advice.Clear()
        AdviceData.Clear()
        PicAdvice.Invalidate()

        'VSB
        '   1.VSBAdviceの処理
        VSBAdvice.Value = 0
        VSBAdvice.Enabled = False
        OYAdvice = 0
        '   2.VSBProcessの処理
        VSBProcess.Value = 0
        VSBProcess.Enabled = False
        OY = 0

        BtnNext.Enabled = True
        BtnNext.Select()
        BtnStart.Enabled = False
        ' QNumber is incremented first, so the first click reads Question(0); Odr at -1 lets
        ' BtnNext start at step 0.
        QNumber += 1
        AdviceNumber = 0 'アドバイス
        Odr = -1
        '出題する問題の処理
        Dim NowQuestion As String = Question(QNumber - 1)
        Dim Lex As New LinearExpression(NowQuestion)
        Hint = Lex.ResultHint
        Answer = Lex.ResultAns
        ' Step lines added later begin with one space and "=", so the extra space sets the
        ' question line apart.
        Process.Add(Space(2) + NowQuestion) '.ここだけ2文字
        Dim BPD As New BuildPaintData(Process, PicProcess)
        ProcessData = BPD.Result

        '#PicProcess再描画
        Permit = True
        ' Permit must be True before this repaint, or the pane paints blank.
        PicProcess.Invalidate()

        LblNowQuestionNumber.Text = QNumber.ToString() & "問目"
        ' Right-aligns the label with the right edge of PicProcess, using the label's width.
        LblNowQuestionNumber.Location = New Point(PicProcess.Location.X + PicProcess.Width - LblNowQuestionNumber.Width, LblProcess.Location.Y)

        'カウントのリセット
        InCorrectAnsCount = 0
        ' The miss count and the red flag apply to one question only.
        RedAnswer = False
    End Sub

    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles BtnNext.Click
        '#延長処理
        Odr += 1
        ' Skipping is allowed on every step except the last, where Hint(Odr + 1) is the "end"
        ' marker.
        If Hint(Odr + 1) <> "end" Then
            BtnThrough.Enabled = True
        Else
            BtnThrough.Enabled = False
        End If

        '延長処理
        Dim CalProcess As String = Space(1) & "=" & Asterisk(Answer(Odr))
        ' The new step is shown masked, for example "3x+2" as □□□□. CorrectAnswerHandling later
        ' swaps this last line for the real answer.
        Process.Add(CalProcess)

        Dim BPD As New BuildPaintData(Process, PicProcess)
        ProcessData = BPD.Result

        Permit = True
        PicProcess.Invalidate()

        ' SetVSBProcess reads ProcessData, so it must run after the rebuild; it also scrolls the
        ' pane to its newest line.
        SetVSBProcess()

        'アドバイス
        AdviceNumber += 1
        ' ChrW(9312) is ①, so the n-th hint is numbered with the n-th circled digit.
        Advice.Add(ChrW(9311 + AdviceNumber) & Hint(Odr))
        BPD = New BuildPaintData(Advice, PicAdvice)
        AdviceData = BPD.Result
        PicAdvice.Invalidate()

        SetVSBAdvice()

        BtnNext.Enabled = False
        BtnJudge.Enabled = True
        ' Pressing Enter now triggers judging.
        AcceptButton = BtnJudge
        LblAnswerColumn.Enabled = True
        TxtMyAns.Enabled = True
        TxtMyAns.Focus()
    End Sub

    Private Sub BtnJudge_Click(sender As Object, e As EventArgs) Handles BtnJudge.Click
        Dim MyAns As String = TxtMyAns.Text
        ' This is an exact string match, so no other spacing or ordering of terms is accepted.
        If MyAns = Answer(Odr) Then
            CorrectAnswerHandling()
        Else
            TxtMyAns.SelectAll()
            TxtMyAns.Select()
            WrongAnswerShow(MyAns)
            ' Only a second miss on the final step reveals the answer. On earlier steps misses
            ' just accumulate until the step is passed or skipped.
            InCorrectAnsCount += 1
            '二度目間違えておかつ最後だったら、正解を表示する
            If InCorrectAnsCount = 2 And '2度まちがえた
                Hint(Odr + 1) = "end" Then
                '最後という定義
                RedAnswer = True
                CorrectAnswerHandling()
            End If
        End If
    End Sub

    Private Sub CorrectAnswerHandling()
        BtnJudge.Enabled = False
        BtnNext.Enabled = True
        BtnNext.Select()

        TxtMyAns.Text = ""
        TxtMyAns.Enabled = False

        LblAnswerColumn.Enabled = False
        '出力データの削除
        Process.Remove(Process.Last)

        ' Replaces the masked line that BtnNext added with the real answer for this step.
        Process.Add(Space(1) & "=" & Answer(Odr))
        Dim BPD As New BuildPaintData(Process, PicProcess)
        ProcessData = BPD.Result

        Permit = True
        PicProcess.Invalidate()

        '座標のリセット
        SetVSBProcess()

        ' On the last step the question counts as correct only if its answer was not revealed.
        ' EndHandling then receives the index where Hint holds "end".
        If Hint(Odr + 1) = "end" Then
            If RedAnswer = False Then
                CorrectAnsCount += 1
            End If
            BtnNext.Enabled = False
            BtnThrough.Enabled = False

            EndHandling(Odr + 1)
        Else
            InCorrectAnsCount = 0
        End If
    End Sub

    Private Sub EndHandling(ByVal LastMessageIndex As Integer)
        ' A blank spacer line and the final answer are appended first, only to measure where the
        ' answer's items land.
        Process.Add(" ")
        Process.Add(Answer(LastMessageIndex))
        Dim BPD As New BuildPaintData(Process, PicProcess)
        ProcessData = BPD.Result

        Dim MoreInfoData() As String = ProcessData.Last.Split("#"c)

        Dim MaxX As Single = 0
        Dim MaxY As Single = 0

        For Each InfoData As String In MoreInfoData
            Dim Info() As String = InfoData.Split("@"c)
            Dim Xvlue As Single = CSng(Info(3))
            If Xvlue > MaxX Then
                MaxX = Xvlue
            End If
            Dim YValue As Single = CSng(Info(4))
            If YValue > MaxY Then
                MaxY = YValue
            End If
        Next

        ' The largest x and y among the answer's items set the underline: MaxX 40 and MaxY 120
        ' give a width of 54.3 and a y of 142.
        KotaeLineMeasure = MaxX + 14.3
        KotaeLineYL = MaxY + LFU
        '描画
        Process.RemoveAt(Process.Count - 1)
        ' The measuring line is replaced by the displayed one, indented five spaces and prefixed
        ' with the Red marker when the answer was revealed. The spacer line stays.
        If RedAnswer = True Then
            Process.Add(Space(5) & Red & Answer(LastMessageIndex))
            'ToolTipの非表示
            ToolTip1.Hide(TxtMyAns)
        Else
            Process.Add(Space(5) & Answer(LastMessageIndex))
        End If
        BPD = New BuildPaintData(Process, PicProcess)
        ProcessData = BPD.Result

        Permit = True
        PicProcess.Invalidate()

        SetVSBProcess()

        ' Totals are written only after the stage's last question; each file line reads
        ' "stage,total,correct".
        If QNumber = Question.Count() Then

            'Resultファイルの処理
            If File.Exists(Application.StartupPath & "\Parts\result.txt") Then
                'ファイルからデータ読み込み
                Dim stReader As New StreamReader(Application.StartupPath & "\Parts\result.txt")
                Dim ResultList As New List(Of String)
                While Not stReader.EndOfStream
                    ResultList.Add(stReader.ReadLine())
                End While
                stReader.Close()

                'ステージから結果を取得
                Dim Objects As IEnumerable(Of String), TDatas() As String
                ' The line is found by its stage field but written back at index stage - 1, so
                ' line n must hold stage n.
                Objects = From s As String In ResultList
                          Where GetStage(s) = CStr(Stage)
                TDatas = Objects(0).Split(","c)

                Dim MQ, MA As Integer
                '    'ファイルから総問題数、正解数を取り出す
                MQ = CInt(TDatas(1)) + Question.Count
                MA = CInt(TDatas(2)) + CorrectAnsCount
                '    'データの更新
                ResultList(CInt(TDatas(0)) - 1) = TDatas(0) & "," & MQ & "," & MA
                'ファイルへデータ書き込み
                File.Delete(Application.StartupPath & "\Parts\result.txt")
                ' The file is deleted and then rewritten whole in Shift_JIS.
                Dim stwriter As New StreamWriter(Application.StartupPath & "\Parts\result.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))
                For Each Data As String In ResultList
                    stwriter.WriteLine(Data)
                Next
                stwriter.Close()
            Else
                'ファイルがない場合
                '   10回の初期化処理でリストを作成
                Dim DefaultList As New List(Of String)
                For I = 0 To 9
                    DefaultList.Add(CStr(I + 1) & ",0,0")
                Next
                'ファイルへデータ書き込み
                Dim stWriter As New StreamWriter(Application.StartupPath & "\Parts\result.txt", True, System.Text.Encoding.GetEncoding("shift_jis"))
                ' A new file gets ten lines from "1,0,0" to "10,0,0", with the current stage's
                ' line filled in, so Stage must be between 1 and 10.
                DefaultList(Stage - 1) = CStr(Stage) & "," & CStr(Question.Count) & "," & CStr(CorrectAnsCount)
                For Each Data As String In DefaultList
                    stWriter.WriteLine(Data)
                Next
                stWriter.Close()
            End If

            '    '結果ボタンを有効にする
            TSMI今までの成績.Enabled = True
            TSMI成績のクリア.Enabled = True

            '   TryOrNot
            With FormTryOrNot
                ' Yes returns to stage selection; any other result closes FormChoice instead.
                .StartPosition = FormStartPosition.CenterParent
                .ShowDialog(Me)
                If .DialogResult = DialogResult.Yes Then
                    'FormChoiceに戻る
                    FormChoice.Show()
                    Me.Close()
                Else
                    'Closeする
                    FormChoice.Close()
                End If
            End With
        Else
            ' More questions remain, so BtnStart is offered again.
            BtnStart.Enabled = True
            BtnStart.Select()
        End If

    End Sub

    Private Sub BtnThrough_Click(sender As Object, e As EventArgs) Handles BtnThrough.Click
        ' Skipping reveals the step's answer through the same path as a correct answer.
        ' CorrectAnsCount is untouched because skipping is only possible before the final step.
        BtnThrough.Enabled = False

        'ToolTipの非表示
        ToolTip1.Hide(TxtMyAns)

        CorrectAnswerHandling()
    End Sub

    ''' <summary>
    ''' Masks an answer: up to 10 characters gives one □ per character, and anything longer gives □,
    ''' an ellipsis and the length, for example "□…12文字" for 12 characters.
    ''' </summary>
    Private Function Asterisk(ByVal Ltrs As String) As String
        Asterisk = ""
        Dim Count As Integer = Ltrs.Length
        If Count > 10 Then
            Asterisk = "□" & ChrW(&H2026) & Count.ToString & "文字"
        Else
            For I As Integer = 1 To Count
                Asterisk &= "□"
            Next
        End If

        Return Asterisk
    End Function

    Private Sub TxtMyAns_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMyAns.KeyPress
        ' Only expression characters and Backspace get through, and '*' is typed as ×. '(' first
        ' inserts ')' and steps the caret back, so the pair ends up as "()" with the caret inside.
        Select Case e.KeyChar
            Case "a", "x", "y", "0" To "9", "-", "+", "=", ")", ".", "/", ChrW(8)
                e.KeyChar = e.KeyChar
            Case "*"
                e.KeyChar = "×"
            Case "("
                TxtMyAns.SelectedText = ")"
                TxtMyAns.SelectionStart -= 1
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMyAns_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtMyAns.PreviewKeyDown
        ' Ctrl+T is a shortcut for skipping; PerformClick has no effect while BtnThrough is
        ' disabled.
        If (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.T Then
            BtnThrough.PerformClick()
            Exit Sub
        End If
    End Sub

    Private Sub TxtMyAns_LostFocus(sender As Object, e As EventArgs) Handles TxtMyAns.LostFocus
        LblRemain.Text = ""
    End Sub

    Private Sub TxtMyAns_GotFocus(sender As Object, e As EventArgs) Handles TxtMyAns.GotFocus
        ' Re-arms Enter for judging each time the box gets focus.
        AcceptButton = BtnJudge
        RemainNmbr()
    End Sub

    Private Sub TxtMyAns_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtMyAns.KeyUp
        RemainNmbr()
    End Sub

    Private Sub TxtMyAns_TextChanged(sender As Object, e As EventArgs) Handles TxtMyAns.TextChanged
        'ToolTipの非表示
        ToolTip1.Hide(TxtMyAns)
    End Sub

    Private Sub RemainNmbr()
        ' The remaining count is the expected length minus the typed length, and it goes negative
        ' on overlong input. For example, answer "2x+3" with "2x" typed shows 2.
        Dim Remain As Integer = Answer(Odr).Length - TxtMyAns.Text.Length
        Dim R As String = "(残り " & Remain & " 文字)"

        LblRemain.ForeColor = Color.DodgerBlue
        LblRemain.Text = R
    End Sub

    Private Sub WrongAnswerShow(ByVal Message As String)
        '1.位置
        Dim Pnt As New Point(0, TxtMyAns.Height)

        '2.内容
        Dim ErrorMsg As String
        If Message = "" Then
            ErrorMsg = "式を入れてください。"
        Else
            ErrorMsg = Message & "　は、まちがいです。"
        End If

        ' The tooltip appears just under the answer box and is drawn by ToolTip1_Draw; typing,
        ' skipping or revealing the final answer hides it again.
        ToolTip1.OwnerDraw = True
        ToolTip1.Show(ErrorMsg, TxtMyAns, Pnt)
    End Sub

    Private Sub ToolTip1_Draw(sender As Object, e As DrawToolTipEventArgs) Handles ToolTip1.Draw
        e.DrawBackground()

        ToolTip1.BackColor = Color.AliceBlue
        ToolTip1.ForeColor = Color.Red

        e.DrawText()
    End Sub

    Private Sub TSMI問題一覧_Click(sender As Object, e As EventArgs) Handles TSMI問題一覧.Click
        FormQuestionList.Show()
    End Sub

    Private Sub TSMI今までの成績_Click(sender As Object, e As EventArgs) Handles TSMI今までの成績.Click
        FormResult.Show()
    End Sub

    Private Sub TSMI成績のクリア_Click(sender As Object, e As EventArgs) Handles TSMI成績のクリア.Click
        With FormConfirm
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog(Me)
            If .DialogResult = DialogResult.Yes Then
                File.Delete(Application.StartupPath & "\Parts\result.txt")
                TSMI成績のクリア.Enabled = False
                TSMI今までの成績.Enabled = False
            End If
            ' FormConfirm's default instance is disposed after each use, so the next access
            ' creates a fresh one.
            .Dispose()
        End With
    End Sub

    Private Function GetStage(ByVal result As String) As String
        ' The stage is the text before the first comma, so each result line must contain a comma.
        Dim CommaIndex As Integer = result.IndexOf(",")
        GetStage = result.Substring(0, CommaIndex)
        Return GetStage
    End Function

    Private Sub TSMIバージョン情報_Click(sender As Object, e As EventArgs) Handles TSMIバージョン情報.Click
        With New AboutBox1
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

    Private Sub TSMI閉じる_Click(sender As Object, e As EventArgs) Handles TSMI閉じる.Click
        Me.Close()
    End Sub

    Private Sub TSMIソフトウェアキーボード_Click(sender As Object, e As EventArgs) Handles TSMIソフトウェアキーボード.Click
        Dim X As Integer = Me.Left
        Dim Y As Integer = Me.Top + Me.Height
        ' The form's bottom-left screen position is passed as the single argument "X,Y".
        Dim WinLocation As String = X & "," & Y
        System.Diagnostics.Process.Start(Application.StartupPath & "\Parts\" & "SKLinearExpre.exe", WinLocation)
    End Sub

    Private Sub TSMI操作説明_Click(sender As Object, e As EventArgs) Handles TSMI操作説明.Click
        System.Diagnostics.Process.Start(Application.StartupPath & "\Parts\" & "１次式の計算指南操作説明書.pdf")

    End Sub

    Private Sub TSMIステージ選択_Click(sender As Object, e As EventArgs) Handles TSMIステージ選択.Click
        FormChoice.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Whenever this form closes, the side windows are shut and FormChoice is shown.
    ''' </summary>
    Private Sub FormMain_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If FormResult.Visible = True Then
            FormResult.Close()
        End If

        If FormQuestionList.Visible = True Then
            FormQuestionList.Close()
        End If

        FormChoice.Show()

    End Sub
End Class
