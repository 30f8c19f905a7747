''' <summary>
''' The math engine as FormMain uses it: CreateQuestion makes a stage's set, LinearExpression the
''' hints and answers of each question.
''' </summary>
Public Class MathEngineTests
    ''' <summary>
    ''' One question of each stage kind, and of the branches that add a step (a subtracted bracket,
    ''' a bare "-(", a factor already in order, a fraction result).
    ''' </summary>
    <Theory>
    <InlineData("2x+3x", "(2+3)x|5x|答　5x")>
    <InlineData("3x-(-5x)", "3x+(+5x)|(3+5)x|8x|答　8x")>
    <InlineData("2x+1+3x-4", "2x+3x+1-4|5x-3|答　5x-3")>
    <InlineData("(-x+3)-(2x-5)", "(-x+3)+(-2x+5)|-x+3-2x+5|-x-2x+3+5|-3x+8|答　-3x+8")>
    <InlineData("(2x+1)+(3x-7)", "2x+1+3x-7|2x+3x+1-7|5x-6|答　5x-6")>
    <InlineData("(-3x)×5", "(-3)×x×5|(-3)×5×x|-15x|答　-15x")>
    <InlineData("4×(-3x)", "4×(-3)×x|-12x|答　-12x")>
    <InlineData("9x÷6", "9x×1/6|9×x×1/6|9×1/6×x|3/2x|答　3/2x")>
    <InlineData("6x÷(-3)", "6x×(-1/3)|6×x×(-1/3)|6×(-1/3)×x|-2x|答　-2x")>
    <InlineData("-2(3x+1)", "-2×3x+(-2)×1|-6x-2|答　-6x-2")>
    <InlineData("-(2a-3)", "-1×(2a-3)|-1×2a+(-1)×(-3)|-2a+3|答　-2a+3")>
    <InlineData("(5x-2)×3", "5x×3+(-2)×3|15x-6|答　15x-6")>
    <InlineData("(10x+5)÷(-5)", "(10x+5)×(-1/5)|10x×(-1/5)+5×(-1/5)|-2x-1|答　-2x-1")>
    <InlineData("[2x+1]/3×(-6)", "(2x+1)×(-2)|2x×(-2)+1×(-2)|-4x-2|答　-4x-2")>
    <InlineData("-2(3x+4)+3(-x+2)", "-6x-8-3x+6|-6x-3x-8+6|-9x-2|答　-9x-2")>
    Public Sub EachStageKindIsWorkedStepByStep(Question As String, Steps As String)
        Dim Lex As New LinearExpression(Question)
        Assert.Equal(Steps.Split("|"c), Lex.ResultAns)
        Assert.Equal(Lex.ResultAns.Count, Lex.ResultHint.Count)
        Assert.Equal("end", Lex.ResultHint.Last)
        Assert.DoesNotContain("end", Lex.ResultHint.Take(Lex.ResultHint.Count - 1))
    End Sub

    <Fact>
    Public Sub EveryStageMakesDistinctQuestionsThatTheEngineAnswers()
        For Stage As Integer = 1 To 10
            Dim Questions As List(Of String) = New CreateQuestion(Stage, 10).ResultQues
            Assert.Equal(10, Questions.Distinct.Count)
            For Each Q As String In Questions
                Dim Lex As New LinearExpression(Q)
                Assert.True(Lex.ResultHint.Count >= 2, "stage " & Stage & ": " & Q)
                Assert.Equal("end", Lex.ResultHint.Last)
                Assert.Equal(Lex.ResultHint.Count, Lex.ResultAns.Count)
                Assert.StartsWith("答　", Lex.ResultAns.Last)
                Assert.Equal("答　" & Lex.ResultAns(Lex.ResultAns.Count - 2), Lex.ResultAns.Last)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The rules under the steps: like terms and transposing keep each side of "=", a power repeats
    ''' only its own bracket, a capital letter is not taken into the coefficient, a form that no
    ''' stage uses gives no steps, and equal coefficients are each written in the bracket.
    ''' </summary>
    <Fact>
    Public Sub TheRulesUnderTheStepsKeepEachPartInItsPlace()
        Assert.Equal("+2x+3=+1x-5", CombineLikeTerms("2x+3=x-5"))
        Assert.Equal("+2x=+0", Transpose("2x=0"))
        Assert.Equal("2(x+1)+(x-3)(x-3)", PowerBreak("2(x+1)+(x-3)²"))
        Assert.Equal("+3xyB", InOdr("+3yxB"))
        Assert.Empty(New LinearExpression("[2x+1]/3÷2").ResultAns)
        Assert.Equal({"(2+2)x", "4x", "答　4x"}, New LinearExpression000(1, "2x+2x").ResultRightAnswer)
    End Sub
End Class
