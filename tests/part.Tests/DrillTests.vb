''' <summary>
''' Working questions in FormMain, reached from FormChoice as the program does.
''' </summary>
Public Class DrillTests
    Private Shared Function Lines(Main As FormMain, Name As String) As List(Of String)
        Return Texts(Field(Of List(Of String))(Main, Name))
    End Function

    ''' <summary>
    ''' Typing and then pressing Judge is the only way these tests submit a step, so every check of
    ''' an answer goes through BtnJudge's handler.
    ''' </summary>
    Private Shared Sub Type(Main As FormMain, Text As String)
        Main.TxtMyAns.Text = Text
        Main.BtnJudge.PerformClick()
    End Sub

    ''' <summary>
    ''' Types each right step of the current question, or misses its last step twice.
    ''' </summary>
    Private Shared Sub Solve(Main As FormMain, Right As Boolean)
        ' Next is pressed before each step, and Count - 1 steps are worked; the last of them, at
        ' index Count - 2, is the one missed twice when Right is False.
        Main.BtnStart.PerformClick()
        Dim Answers As List(Of String) = Field(Of List(Of String))(Main, "Answer")
        For I As Integer = 0 To Answers.Count - 2
            Main.BtnNext.PerformClick()
            ' Two misses on the last step reveal it, as the Judge test shows, so a missed question
            ' still ends and the drill moves on.
            If I = Answers.Count - 2 And Not Right Then
                Type(Main, "0")
                Type(Main, "0")
            Else
                Type(Main, Answers(I))
            End If
        Next
    End Sub

    <Fact>
    Public Sub StartShowsTheQuestionIndentedAndItsNumber()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(1, "2x+3x", "-4a+(-2a)", "3x-(-5x)")
                  Main.BtnStart.PerformClick()
                  Main.PicProcess.Refresh()
                  Assert.Equal("1問目", Main.LblNowQuestionNumber.Text)
                  ' The question is indented by two spaces, which BuildPaintData lays out at 10
                  ' pixels each.
                  Assert.Equal({"  2x+3x"}, Lines(Main, "ProcessData"))
                  Assert.False(Main.BtnStart.Enabled)
                  Assert.True(Main.BtnNext.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub NextMasksTheStepAndGivesTheNumberedHint()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(3, "(-x+3)-(2x-5)", "(2x+1)+(3x-7)", "(x+2)-(3x-4)")
                  Main.BtnStart.PerformClick()
                  Main.BtnNext.PerformClick()
                  Pump()
                  Main.PicAdvice.Refresh()
                  ' Before an answer the step is shown as a box and the number of characters left;
                  ' 14 is the length of (-x+3)+(-2x+5), which is typed next.
                  Assert.Equal(" =□…14文字", Lines(Main, "ProcessData")(1))
                  Assert.StartsWith("①引くほうの式", Lines(Main, "AdviceData")(0))
                  ' The hint wraps inside the box, short of its scroll bar.
                  Dim Glyphs = Field(Of List(Of String))(Main, "AdviceData")(0).Split("#"c).Select(Function(R) R.Split("@"c))
                  Assert.True(Glyphs.Select(Function(G) G(4)).Distinct.Count >= 4)
                  ' Width - 40 is the same bound as MaxWidth in BuildPaintData: 20 for the scroll
                  ' bar and a 10-pixel margin at each side.
                  Assert.All(Glyphs, Sub(G) Assert.True(CSng(G(3)) < Main.PicAdvice.Width - 40))
                  Assert.True(Main.TxtMyAns.Focused)
                  Assert.Equal("(残り 14 文字)", Main.LblRemain.Text)
                  Type(Main, "(-x+3)+(-2x+5)")
                  Main.BtnNext.PerformClick()
                  ' The next step, -x+3-2x+5, has nine characters and shows here as nine boxes
                  ' rather than as a count.
                  Assert.Equal(" =□□□□□□□□□", Lines(Main, "ProcessData")(2))
                  Assert.StartsWith("②", Lines(Main, "AdviceData")(1))
              End Sub)
    End Sub

    <Fact>
    Public Sub JudgeReplacesARightStepWarnsOfAWrongOneAndRevealsTheLastAfterTwoMisses()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(1, "2x+3x", "-4a+(-2a)", "3x-(-5x)")
                  Dim Tips As New List(Of String)
                  ' Each text the tool tip draws is collected; Distinct below drops those drawn
                  ' more than once.
                  AddHandler Field(Of ToolTip)(Main, "_ToolTip1").Draw, Sub(S, E) Tips.Add(E.ToolTipText)
                  Main.BtnStart.PerformClick()
                  Main.BtnNext.PerformClick()
                  Type(Main, "(3+2)x")
                  Pump()
                  Type(Main, "")
                  Pump()
                  Assert.Equal({"(3+2)x　は、まちがいです。", "式を入れてください。"}, Tips.Distinct)
                  Type(Main, "(2+3)x")
                  Assert.Equal(" =(2+3)x", Lines(Main, "ProcessData").Last)
                  Assert.True(Main.BtnNext.Enabled)
                  ' The last step: the first miss only warns, the second reveals the answer in red.
                  Main.BtnNext.PerformClick()
                  Type(Main, "5")
                  ' After the first miss on the last step Judge stays enabled for a second try.
                  Assert.True(Main.BtnJudge.Enabled)
                  Type(Main, "6x")
                  ' The second miss puts the right step 5x in place, then a blank line and the
                  ' answer line, drawn in red.
                  Assert.Equal({" =5x", " ", "     答　5x"}, Lines(Main, "ProcessData").Skip(2))
                  Assert.Contains("@ó@", Field(Of List(Of String))(Main, "ProcessData").Last)
                  ' A question whose answer was revealed is not counted as correct.
                  Assert.Equal(0, Field(Of Integer)(Main, "CorrectAnsCount"))
                  Assert.True(Main.BtnStart.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub SkipOrCtrlTRevealsAStepBeforeTheLast()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(3, "(-x+3)-(2x-5)", "(2x+1)+(3x-7)", "(x+2)-(3x-4)")
                  Main.BtnStart.PerformClick()
                  Main.BtnNext.PerformClick()
                  Main.BtnThrough.PerformClick()
                  Assert.Equal(" =(-x+3)+(-2x+5)", Lines(Main, "ProcessData").Last)
                  Main.BtnNext.PerformClick()
                  ' Ctrl+T, sent through OnPreviewKeyDown, reveals the step just as Skip does.
                  Raise(Main.TxtMyAns, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Control Or Keys.T))
                  Assert.Equal(" =-x+3-2x+5", Lines(Main, "ProcessData").Last)
                  Main.BtnNext.PerformClick()
                  Assert.True(Main.BtnThrough.Enabled)
                  Main.BtnThrough.PerformClick()
                  Main.BtnNext.PerformClick()
                  ' On the last step Skip is disabled, so that step can only be typed or missed
                  ' twice.
                  Assert.False(Main.BtnThrough.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheLastQuestionSavesTheScoreAndAsksToTryAgain()
        ' Deleting the result file first means the counts read below come from this test alone.
        If File.Exists(ResultFile) Then File.Delete(ResultFile)
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(2, "2x+1+3x-4", "-x-2+4x+5", "3a+2-a-7")
                  Solve(Main, True)
                  Assert.Equal("     答　5x-3", Lines(Main, "ProcessData").Last)
                  Assert.True(Field(Of Single)(Main, "KotaeLineMeasure") > 14.3)
                  Main.PicProcess.Refresh()
                  Solve(Main, False)
                  Assert.Equal("2問目", Main.LblNowQuestionNumber.Text)
                  WhenShown(Of FormTryOrNot)(Sub(F) F.BtnYes.PerformClick())
                  Solve(Main, True)
                  Assert.Equal({"1,0,0", "2,3,2", "3,0,0", "10,0,0"}, File.ReadAllLines(ResultFile).Where(Function(L, I) I < 3 Or I = 9))
                  Assert.True(Main.IsDisposed)
                  Assert.True(My.Forms.FormChoice.Visible)
                  Assert.True(My.Forms.FormMain.TSMI今までの成績.Enabled)

                  Dim Choice As FormChoice = My.Forms.FormChoice
                  Main = StartDrill(2, "2x+1+3x-4", "-x-2+4x+5", "3a+2-a-7")
                  WhenShown(Of FormTryOrNot)(Sub(F) F.BtnNo.PerformClick())
                  For Q As Integer = 1 To 3
                      Solve(Main, True)
                  Next
                  ' A second round adds to the same line: 2,3,2 becomes 2,6,5 after three right
                  ' questions.
                  Assert.Equal("2,6,5", File.ReadAllLines(ResultFile)(1))
                  ' Answering No closes FormChoice as well.
                  Assert.True(Choice.IsDisposed)
              End Sub)
    End Sub

    <Fact>
    Public Sub HintsPastTheBoxEnableTheScrollBarWhichTheWheelMoves()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(10, "-2(3x+4)+3(-x+2)", "(3x-5)-2(6x+1)", "2(x+1)-(3x-2)")
                  Main.BtnStart.PerformClick()
                  Main.BtnNext.PerformClick()
                  Assert.False(Main.VSBAdvice.Enabled)
                  Main.BtnThrough.PerformClick()
                  Main.BtnNext.PerformClick()
                  Main.BtnThrough.PerformClick()
                  Main.BtnNext.PerformClick()
                  Assert.True(Main.VSBAdvice.Enabled)
                  ' A hint list taller than the box opens with the bar at its end, showing the
                  ' latest hint, and the offset OYAdvice is then negative.
                  Assert.Equal(Main.VSBAdvice.Maximum, Main.VSBAdvice.Value)
                  Dim Bottom As Single = Field(Of Single)(Main, "OYAdvice")
                  Assert.True(Bottom < 0)
                  Raise(Main.PicAdvice, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 10, 10, 120))
                  ' One wheel notch of 120 moves the bar back by 5, and the offset scales with the
                  ' value: OYAdvice = Bottom × Value / Maximum.
                  Assert.Equal(Main.VSBAdvice.Maximum - 5, Main.VSBAdvice.Value)
                  Assert.Equal(Bottom * (Main.VSBAdvice.Maximum - 5) / Main.VSBAdvice.Maximum, Field(Of Single)(Main, "OYAdvice"), 3)
                  Main.PicAdvice.Refresh()
              End Sub)
    End Sub

    <Fact>
    Public Sub TheQuestionListNumbersEveryQuestionAndDrawsFractions()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(9, New CreateQuestion(9, 10).ResultQues.ToArray)
                  Main.TSMI問題一覧.PerformClick()
                  Dim List As FormQuestionList = My.Forms.FormQuestionList
                  List.PicQuestionList.Refresh()
                  Dim Data As List(Of String) = Field(Of List(Of String))(List, "QuestionListData")
                  Dim Numbers = Texts(Data).Select(Function(T) T.Substring(0, 3))
                  ' Each entry starts with 問 and its number padded to two places, so 問 1 through
                  ' 問10 all take three characters.
                  Assert.Equal(Enumerable.Range(1, 10).Select(Function(N) "問" & N.ToString.PadLeft(2)), Numbers)
                  Assert.All(Data, Sub(E) Assert.Contains("¥@", E))
                  Dim LastY As Single = Data.Last.Split("#"c).Max(Function(R) CSng(R.Split("@"c)(4)))
                  ' The list box is as tall as the lowest record's y plus 22 above and 22 below,
                  ' within one pixel.
                  Assert.Equal(22 + LastY + 22, List.PicQuestionList.Height, 0)
                  ' The form keeps 12 pixels of room below the list box.
                  Assert.Equal(List.PicQuestionList.Bottom + 12, List.ClientSize.Height)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheAnswerBoxTakesOnlyTheKeysOfAnExpression()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(1, "2x+3x", "-4a+(-2a)", "3x-(-5x)")
                  Main.BtnStart.PerformClick()
                  Main.BtnNext.PerformClick()
                  Dim Press = Function(C As Char)
                                  Dim E As New KeyPressEventArgs(C)
                                  Raise(Main.TxtMyAns, "OnKeyPress", E)
                                  Return If(E.Handled, "", E.KeyChar)
                              End Function
                  ' Lower-case a, x and y, the digits, the signs, the period, the slash and
                  ' Backspace all pass unchanged.
                  Assert.Equal("axy09-+=)./" & ChrW(8), String.Concat("axy09-+=)./".Append(ChrW(8)).Select(Press)))
                  ' Other letters, capitals, #, a space and a full-width bracket are all dropped
                  ' by setting Handled.
                  Assert.Equal("", String.Concat("bX# （".Select(Press)))
                  ' An asterisk is turned into the × sign rather than dropped.
                  Assert.Equal("×", Press("*"c))
                  Main.TxtMyAns.Text = "2x"
                  Main.TxtMyAns.SelectionStart = 2
                  ' Typing ( passes the key on, but the handler first puts ) at the caret and
                  ' keeps the caret in front of it, so the pair closes itself.
                  Assert.Equal("(", Press("("c))
                  Assert.Equal("2x)", Main.TxtMyAns.Text)
                  Assert.Equal(2, Main.TxtMyAns.SelectionStart)
              End Sub)
    End Sub
End Class
