''' <summary>
''' Builds the worked steps for one exercise stage on a linear expression. The constructor
''' dispatches on Stage to a calculation that fills two parallel lists, Hint for each step's
''' explanation and RightAns for that step's expected expression. Callers read both lists
''' afterwards.
''' </summary>
Public Class LinearExpression000

    ''' <summary>
    ''' Entry i is the expected answer for the step explained by Hint entry i; each Hint.Add is
    ''' followed by one RightAns.Add, so both lists stay the same length.
    ''' </summary>
    Dim RightAns As New List(Of String)
    Dim Hint As New List(Of String)

    ''' <summary>
    ''' Stage values outside 1 to 10 match no case and leave both lists empty.
    ''' </summary>
    Public Sub New(Stage As Integer, Formula As String)
        Select Case Stage
            Case 1
                Calc1(Formula)
            Case 2
                Calc2(Formula)
            Case 3
                Calc3(Formula)
            Case 4
                Calc4(Formula)
            Case 5
                Calc5(Formula)
            Case 6
                Calc6(Formula)
            Case 7
                Calc7(Formula)
            Case 8
                Calc8(Formula)
            Case 9
                Calc9(Formula)
            Case 10
                Calc10(Formula)
        End Select
    End Sub

    Public Function ResultHint() As List(Of String)
        Return Hint
    End Function

    Public Function ResultRightAnswer() As List(Of String)
        Return RightAns
    End Function

    Private Sub Calc1(Fm As String)
        Dim Initial As String = Fm
        If Fm.Contains("-(") Then
            Hint.Add("減法は括弧内の符号を変えて加法に直します。" & vbCr & "　　-(+2x) → +(-2x)")
            Fm = Fm.Replace("-(+", "+(-")
            Fm = Fm.Replace("-(-", "+(+")
            RightAns.Add(Fm)
        End If
        Hint.Add("係数の和を括弧でかこみ、文字をつけます。" & vbCr & "　　-2x+4x" & vbCr & "　=(-2+4)x")
        Fm = RemoveBrackets(Fm)
        Dim Terms() As String = GetTerms(Fm)
        Dim letter As String = VarTrim(Terms(0))
        Dim Coeff_part As New List(Of String)
        For Each P As String In Terms
            Coeff_part.Add(P.Replace(letter, ""))
        Next
        Fm = "("
        For Each P As String In Coeff_part
            If (Fm = "(") And P.StartsWith("+") Then
                Fm = Fm & P.Substring(1)
            Else
                Fm = Fm & P
            End If
        Next
        Fm = Fm & ")" & VarTrim(Terms(0))
        RightAns.Add(Fm)
        Hint.Add("括弧の中を計算します。")
        ' The final result is recomputed from the original input, not from the bracketed sum built
        ' above.
        Fm = Make(CombineLikeTerms(RemoveBrackets(Initial)))
        RightAns.Add(Fm)
        Hint.Add("end")
        RightAns.Add("答　" & Fm)
    End Sub

    Private Sub Calc2(Formula As String)

    End Sub

    Private Sub Calc3(Formula As String)

    End Sub

    Private Sub Calc4(Formula As String)

    End Sub

    Private Sub Calc5(Formula As String)

    End Sub

    Private Sub Calc6(Formula As String)

    End Sub

    Private Sub Calc7(Formula As String)

    End Sub

    Private Sub Calc8(Formula As String)

    End Sub
    Private Sub Calc9(Formula As String)

    End Sub
    Private Sub Calc10(Formula As String)

    End Sub

End Class
