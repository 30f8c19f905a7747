Imports System.Text.RegularExpressions

Public Class LinearExpression

    Sub New(ByVal Fm As String)
        ' VB runs the field initializers for Advice and Answer right after MyBase.New, so both
        ' lists already exist when Main fills them here.
        MyBase.New()
        Main(Fm)
    End Sub
    Private Advice As New List(Of String)
    ''' <summary>
    ''' Filled in step with Advice, so index i of each list describes the same step.
    ''' </summary>
    Private Answer As New List(Of String)

    ''' <summary>
    ''' 計算の指南をとり出します
    ''' </summary>
    Public Function ResultHint() As List(Of String)
        ' Returns the class's own list rather than a copy, so changes made by a caller are visible
        ' through later calls.
        Return Advice
    End Function
    ''' <summary>
    ''' 計算とその答えをとり出します
    ''' </summary>
    Public Function ResultAns() As List(Of String)
        Return Answer
    End Function

    ''' <summary>
    ''' 計算の種類によって処理を分けます
    ''' </summary>
    Private Sub Main(ByVal Fm As String)
        ' An input whose shape code matches no Case records nothing, and both lists stay empty.
        ' Example: "3×(-2x)" splits into "3" → C and "(-2x)" → (M), so the code is "C×(M)" and
        ' Calc4 runs.
        Select Case GetCalcType(Fm)
            Case "M@M", "M@(M)", "(M)@M", "(M)@(M)"
                Calc1(Fm)
            Case "M@C@M@C"
                Calc2(Fm)
            Case "(P)@(P)"
                Calc3(Fm)
            Case "M×C", "C×M", "(M)×C", "C×(M)"
                Calc4(Fm)
            Case "M÷C", "(M)÷C"
                Calc5(Fm)
            Case "C(P)", "(P)"
                Calc6(Fm)
            Case "(P)×C"
                Calc7(Fm)
            Case "(P)÷C"
                Calc8(Fm)
            Case "[P]/C×C"
                Calc9(Fm)
            Case "C(P)@C(P)", "(P)@C(P)", "C(P)@(P)"
                Calc10(Fm)
        End Select
    End Sub

    ''' <summary>
    ''' 和・差の計算
    ''' </summary>
    Private Sub Calc10(ByVal Fm As String)
        Dim Pieces() As String
        Pieces = Fm.TakeToPiece
        ' Chooses the hint variant that explains an implied 1 before "(" when either of the first
        ' two pieces starts with a bare or signed bracket.
        If Pieces(0).Substring(0, 1) = "(" Or Pieces(0).Substring(0, 2) = "-(" Or Regex.IsMatch(Pieces(1), "^[-+]\(") Then
            Advice.Add("分配法則を使って括弧をはずします。ただし、「(」の前が数でないときは「(」の前に「1」があると考えます。" & vbCr &
                       Space(3) & "(3x-5)-2(6x+1)" & vbCr &
                       Space(2) & "=3x-5-12x-2")
        Else
            Advice.Add("分配法則を使って括弧をはずします。" & vbCrLf &
                       Space(3) & "2(a+3)-3(2a-1)" & vbCrLf &
                       Space(2) & "=2a+6-6a+3")
        End If
        Fm = RemoveBrackets(Fm)
        Fm = Make(Fm)
        Answer.Add(Fm)

        Advice.Add("文字をふくむ項は左側に、数の項は右側に集めます。" & vbCrLf &
                   Space(3) & "-3x+2-5x+1" & vbCrLf &
                   Space(2) & "=-3x-5x+2+1")
        ' Same gather-then-combine tail as Calc3, applied to the bracket-free expression.
        Pieces = Fm.TakeToPiece
        Pieces = GatherMates(Pieces)
        Fm = ""
        For Each p As String In Pieces
            Fm += p
        Next
        Fm = Make(Fm)
        Answer.Add(Fm)

        Advice.Add("文字の項どうし、数の項どうしを計算します。" & vbCrLf &
                   Space(3) & "2x-7x+1-8" & vbCrLf &
                   Space(2) & "=-5x-7")
        Fm = Make(CombineLikeTerms(Fm))
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)

    End Sub
    ''' <summary>
    ''' かけ算（分数の形の1次式に数をかける）
    ''' </summary>
    Private Sub Calc9(ByVal Fm As String)
        Advice.Add("1次式の分母と数を「分母の数」でわります。" & vbCrLf &
                   Space(3) & "[-8a+4]/5×10" & vbCrLf &
                   Space(2) & "=(-8a+4)×2")

        Dim sepFm As String()
        ' For "[-8a+4]/5×10" this gives "[-8a+4]/5" and "10"; only the first two parts are read.
        sepFm = Fm.Split("×")

        Dim Num1 As Integer = sepFm(0).IndexOf("/")
        Dim Fm0 As String = sepFm(0).Substring(0, Num1)
        ' Drops the first and last characters, i.e. the square brackets, and wraps the numerator
        ' in parentheses: "[-8a+4]" → "(-8a+4)".
        Fm0 = "(" & Fm0.Substring(1, Fm0.Length - 2) & ")"
        Dim Num2 As String = sepFm(0).Substring(Num1 + 1)
        Dim Num3 As String = sepFm(1)
        If Num3.Contains("(") Then Num3 = FmIntoBracket(Num3)
        ' Integer division \ truncates, so the multiplier is expected to be a multiple of the
        ' denominator: 10 \ 5 = 2. Non-numeric text makes CType throw.
        Dim cofficiant As String = (CType(Num3, Integer) \ CType(Num2, Integer)).ToString
        ' A negative multiplier such as 10 \ -5 = -2 is written "(-2)", so Calc7's split on "×"
        ' still sees a single bracketed factor.
        If cofficiant.Substring(0, 1) = "-" Then
            cofficiant = "(" & cofficiant & ")"
        End If
        Fm = Fm0 & "×" & cofficiant

        Answer.Add(Fm)
        ' Calc7 appends its own steps after this intermediate product, so this routine adds no
        ' "end" of its own.
        Calc7(Fm)
    End Sub
    ''' <summary>
    ''' わり算（1次式を数でわる）
    ''' </summary>
    Private Sub Calc8(ByVal Fm As String)
        Advice.Add("わる数を逆数にしてかけます。" & vbCrLf &
                   Space(3) & "(4x+2)÷2" & vbCrLf &
                   Space(2) & "=(4x+2)×1/2")

        Dim Divisor() As String = Fm.Split("÷")
        Dim Fm1 As String = Divisor(0)
        Dim Fm2 As String = Divisor(1)
        If Fm2.Contains("(") Then
            ' A bracketed divisor such as "(-2)" is unwrapped, inverted and re-wrapped, so the
            ' product stays "expression×(factor)" for Calc7.
            Fm2 = "(" & FmIntoBracket(Fm2).Inverse & ")"
        Else
            Fm2 = Fm2.Inverse.Make
        End If
        Fm = Fm1 & "×" & Fm2
        Answer.Add(Fm)
        Calc7(Fm)
    End Sub
    ''' <summary>
    ''' かけ算（1次式に数をかける）
    ''' </summary>
    Private Sub Calc7(ByVal Fm As String)

        Advice.Add("分配法則を使って、後ろから数をかけます。" & vbCrLf &
                   Space(3) & "(2x-5)×(-3)" & vbCrLf &
                   Space(2) & "=2x×(-3)+(-5)×(-3)")

        Dim sepFm() As String = Fm.Split("×")
        ' fm1 is the text inside the first parentheses; fm2 keeps any parentheses, so the
        ' displayed step shows "(-3)" as written.
        Dim fm1 As String = FmIntoBracket(sepFm(0))
        Dim fm2 As String = sepFm(1)

        ' The bracketed polynomial is treated as two terms; only the first two pieces are
        ' distributed.
        sepFm = fm1.TakeToPiece
        Dim fm3 As String = sepFm(0)
        Dim fm4 As String = sepFm(1)
        ' The second term is parenthesised when negative, so "+(-5)×(-3)" reads correctly after
        ' the "+".
        If fm4.Substring(0, 1) = "-" Then
            fm4 = "(" & fm4 & ")"
        Else
            fm4 = fm4.Make
        End If

        Fm = fm3 & "×" & fm2 & "+" & fm4 & "×" & fm2
        Answer.Add(Fm)

        Advice.Add("文字をふくむ項と数との積、数の項どうしの積を計算します。")
        ' Parentheses added for display are stripped before Mlt, which is handed the bare signed
        ' values.
        If fm4.Contains("(") Then fm4 = FmIntoBracket(fm4)
        If fm2.Contains("(") Then fm2 = FmIntoBracket(fm2)

        Fm = (Mlt(fm3, fm2) & Mlt(fm4, fm2)).Make
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub
    ''' <summary>
    ''' 数と式との積（何もない、または数が負）
    ''' </summary>
    Private Sub Calc6(ByVal Fm As String)
        ' CoBracket yields "+1" for a bare "(…)", so the extra -1 step runs only for a leading
        ' "-(".
        Dim Coefficiant As String = CoBracket(Fm)
        If Coefficiant = "-1" Then
            Advice.Add("「(」の前が「-」のときは「-1」をかけていると考えます。" & vbCrLf &
                       Space(3) & "-(2a-3)" & vbCrLf &
                       Space(2) & "=(-1)×(2a-3)")

            Dim num1 As Integer = Fm.IndexOf("(")
            Dim Fm0 As String = Fm.Substring(num1)
            Fm = Make("-1×" & Fm0)
            Answer.Add(Fm)
        End If


        Advice.Add("分配法則を使って括弧をはずします。" & vbCrLf &
                   Space(3) & "3(2x-1)" & vbCrLf &
                   Space(2) & "=3×2x+3×(-1)")

        Dim Frac As String = FmIntoBracket(Fm)
        Dim sepFrac() As String = Frac.TakeToPiece
        Dim Fm1 As String = sepFrac(0)
        Dim Fm2 As String = sepFrac(1)
        If Fm1.Substring(0, 1) = "-" Then
            Fm1 = "(" & Fm1 & ")"
        Else
            Fm1 = Fm1.Make
        End If
        If Fm2.Substring(0, 1) = "-" Then
            Fm2 = "(" & Fm2 & ")"
        Else
            Fm2 = Fm2.Make
        End If
        ' With a negative coefficient, the first product can start with it unbracketed, but the
        ' second follows a "+", so there it is written "(-2)" to keep the sign readable.
        If Coefficiant.Substring(0, 1) = "-" Then
            Fm = Coefficiant & "×" & Fm1 & "+" & "(" & Coefficiant & ")×" & Fm2
        Else
            Fm = Coefficiant & "×" & Fm1 & "+" & Coefficiant & "×" & Fm2
        End If
        Answer.Add(Fm)


        Advice.Add("数と文字をふくむ項の積、数の項どうしの積を計算します。" & vbCrLf &
                   Space(3) & "3×2x+3×(-1)" & vbCrLf &
                   Space(2) & "=6x-3")
        If Fm1.Contains("(") Then Fm1 = FmIntoBracket(Fm1)
        If Fm2.Contains("(") Then Fm2 = FmIntoBracket(Fm2)

        ' Both products are concatenated and then passed through Make to form the displayed
        ' result.
        Fm = (Mlt(Coefficiant, Fm1) & Mlt(Coefficiant, Fm2)).Make
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub
    ''' <summary>
    ''' わり算（単項式を数でわる）
    ''' </summary>
    Private Sub Calc5(ByVal Fm As String)
        Advice.Add("わる数を逆数にしてかけます。" & vbCrLf &
                   Space(3) & "(-8x)÷2" & vbCrLf &
                   Space(2) & "=(-8x)×1/2")

        Dim Junk As List(Of String) = Fm.Split("÷").ToList
        Dim Fm1 As String = Junk(0)
        Dim Fm2 As String = Junk(1)
        If Fm2.Contains("(") Then
            ' Same divisor handling as Calc8: a bracketed divisor is inverted inside its brackets,
            ' a plain one is inverted and passed through Make.
            Fm2 = "(" & FmIntoBracket(Fm2).Inverse & ")"
        Else
            Fm2 = Fm2.Inverse.Make
        End If
        Fm = Fm1 & "×" & Fm2
        Answer.Add(Fm)

        Advice.Add("1次式を「係数」×「文字」に分けます。" & vbCrLf &
                   Space(3) & "5a×3" & vbCrLf &
                   Space(2) & "=5×a×3")

        Dim co As String
        Dim var As String
        ' A bracketed monomial such as "(-8x)" is unwrapped before splitting it into coefficient
        ' and letter part. The coefficient is re-bracketed because it may be negative.
        If Fm1.Contains("(") Then
            co = "(" & FmIntoBracket(Fm1).CoTrim & ")"
            var = FmIntoBracket(Fm1).VarTrim
        Else
            co = Fm1.CoTrim.Make
            var = Fm1.VarTrim
        End If
        Fm = co & "×" & var & "×" & Fm2
        Answer.Add(Fm)

        Advice.Add("数を前に集めます。" & vbCrLf &
                   Space(3) & "5×a×3" & vbCrLf &
                   Space(2) & "=5×3×a")
        ' Only the display order changes here; co, Fm2 and var themselves are reused unchanged in
        ' the next step.
        Fm = co & "×" & Fm2 & "×" & var
        Answer.Add(Fm)


        Advice.Add("数の積に文字をつけます。" & vbCrLf &
                   Space(3) & "(-8x)×1/2" & vbCrLf &
                   Space(2) & "=-4x")

        If co.Contains("(") Then co = FmIntoBracket(co)
        If Fm2.Contains("(") Then Fm2 = FmIntoBracket(Fm2)
        ' The letter part is appended after the numeric product, so var never goes through Mlt.
        co = co.Mlt(Fm2)
        Fm = (co & var).Make
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub
    ''' <summary>
    ''' かけ算（単項式に数をかける）
    ''' </summary>
    Private Sub Calc4(ByVal Fm As String)
        Advice.Add("1次式を「係数」×「文字」に分けます。" & vbCrLf &
                   Space(3) & "5a×3" & vbCrLf &
                   Space(2) & "=5×a×3")

        Dim Junk1() As String = Fm.Split("×")
        Dim SepFm As New List(Of String)
        ' Each factor that contains a letter is expanded into coefficient×letter. A bracketed one
        ' becomes "(co)×var" because its coefficient may be negative: "(-2x)" → "(-2)×x".
        For Each sp As String In Junk1
            If sp.Contains("(") Then
                If Regex.IsMatch(sp, "[a-z]") Then
                    Dim jnk As String = FmIntoBracket(sp)
                    jnk = "(" & jnk.CoTrim & ")×" & jnk.VarTrim
                    SepFm.Add(jnk)
                Else
                    SepFm.Add(sp)
                End If
            Else
                If Regex.IsMatch(sp, "[a-z]") Then
                    Dim jnk As String = sp.CoTrim.Make & "×" & sp.VarTrim
                    SepFm.Add(jnk)
                Else
                    SepFm.Add(sp)
                End If
            End If
        Next

        Fm = ""
        For Each sp As String In SepFm
            Fm += (sp & "×")
        Next
        ' Removes the trailing "×" left by the joining loop.
        Fm = Fm.Substring(0, Fm.Length - 1)
        Answer.Add(Fm)

        SepFm.Clear()
        SepFm = Fm.Split("×").ToList

        ' Factors are reordered only when a letter sits in one of the first two slots. "5a×3" →
        ' "5×a×3" is reordered, while "3×5a" → "3×5×a" already has its numbers first and skips
        ' this step.
        If Regex.IsMatch(SepFm(0), "[a-z]") OrElse Regex.IsMatch(SepFm(1), "[a-z]") Then
            Advice.Add("数を前に集めます。" & vbCrLf &
                       Space(3) & "5×a×3" & vbCrLf &
                       Space(2) & "=5×3×a")

            Dim Letter As New List(Of String)
            For Each var As String In SepFm
                If Regex.IsMatch(var, "[a-z]") Then
                    Letter.Add("b")
                Else
                    Letter.Add("a")
                End If
            Next
            Dim arr As String() = SepFm.ToArray
            ' Array.Sort(keys, items) reorders arr by the parallel keys, so numeric factors ("a")
            ' come before letter factors ("b"). The key array is a temporary copy.
            Array.Sort(Letter.ToArray, arr)
            SepFm = arr.ToList

            Fm = ""
            For Each sp As String In SepFm
                Fm += (sp & "×")
            Next
            Fm = Fm.Substring(0, Fm.Length - 1)
            Answer.Add(Fm)
        End If

        Advice.Add("数を計算して文字をつけます。" & vbCrLf &
                   Space(3) & "5×3×a" & vbCrLf &
                   Space(2) & "=15a")

        ' Folds every factor, letter part included, into a running product that starts from "+1".
        ' Bracketed factors are unwrapped first.
        Fm = "+1"
        For Each sp As String In SepFm
            If sp.Contains("(") Then
                Fm = Fm.Mlt(FmIntoBracket(sp))
            Else
                Fm = Fm.Mlt(sp)
            End If
        Next
        Fm = Fm.Make
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub
    ''' <summary>
    ''' 和・差の計算
    ''' </summary>
    Private Sub Calc3(ByVal Fm As String)
        Dim Pieces() As String

        Pieces = Fm.TakeToPiece
        Dim Subtr As Boolean

        ' A "-" at the start of the second bracketed piece marks a subtraction of a polynomial.
        If Pieces(1).Substring(0, 1) = "-" Then
            Subtr = True
        End If

        Dim p1 As String = FmIntoBracket(Pieces(0))
        Dim p2 As String = FmIntoBracket(Pieces(1))

        If Subtr = True Then
            Advice.Add("引くほうの式の各項の符号を変えて加えます。" & vbCrLf &
                       Space(3) & "(2x+1)-(-3x+7)" & vbCrLf &
                       Space(2) & "=(2x+1)+(3x-7)")

            ' Each of the first two terms of the subtracted polynomial is multiplied by -1, so
            ' "(2x+1)-(-3x+7)" is shown as "(2x+1)+(3x-7)".
            Pieces = p2.TakeToPiece
            Pieces(0) = Mlt("-1", Pieces(0))
            Pieces(1) = Mlt("-1", Pieces(1))
            p2 = (Pieces(0) & Pieces(1)).Make

            Fm = "(" & p1 & ")" & "+" & "(" & p2 & ")"
            Answer.Add(Fm)
        End If

        Advice.Add("括弧をはずします。")
        Pieces = p2.TakeToPiece
        ' Each term of p2 is passed through Mlt with +1 and then appended straight onto p1 with no
        ' separator. The joined text relies on the form that Mlt returns.
        Pieces(0) = Mlt("+1", Pieces(0))
        Pieces(1) = Mlt("+1", Pieces(1))
        p2 = (Pieces(0) & Pieces(1))

        Fm = (p1 & p2).Make
        Answer.Add(Fm)

        Advice.Add("文字をふくむ項は左側に、数の項は右側に集めます。" & vbCrLf &
                   Space(3) & "-3x+2-5x+1" & vbCrLf &
                   Space(2) & "=-3x-5x+2+1")
        Pieces = Fm.TakeToPiece
        ' Letter terms are moved ahead of number terms before like terms are combined.
        Pieces = GatherMates(Pieces)
        Fm = ""
        For Each p As String In Pieces
            Fm += p
        Next
        Fm = Make(Fm)
        Answer.Add(Fm)

        Advice.Add("文字の項どうし、数の項どうしを計算します。" & vbCrLf &
                   Space(3) & "2x-7x+1-8" & vbCrLf &
                   Space(2) & "=-5x-7")
        ' Only after gathering are like terms combined, which gives the last two displayed steps.
        Fm = Make(CombineLikeTerms(Fm))
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub
    ''' <summary>
    ''' 文字の部分が同じ項の計算
    ''' </summary>
    Private Sub Calc2(ByVal Fm As String)
        Advice.Add("文字の部分が同じ項を集めます。" & vbCrLf &
                   Space(3) & "2x-3-7x+1" & vbCrLf &
                   Space(2) & "=2x-7x-3+1")

        ' The input is already bracket-free, so gathering and combining are the only steps.
        Dim Pieces() As String = Fm.TakeToPiece
        Pieces = GatherMates(Pieces)
        Fm = ""
        For Each p As String In Pieces
            Fm += p
        Next
        Fm = Make(Fm)
        Answer.Add(Fm)

        Advice.Add("文字をふくんだ項どうし、数どうし計算します。" & vbCrLf &
                   Space(3) & "2x-7x-3+1" & vbCrLf &
                   Space(2) & "=-5x-2")
        Fm = Make(CombineLikeTerms(Fm))
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub
    ''' <summary>
    ''' 文字の部分が同じ項の計算
    ''' </summary>
    Private Sub Calc1(ByVal Fm As String)

        Dim Pieces As String() = Fm.TakeToPiece
        Dim P1 As String = Pieces(0)
        Dim P2 As String = Pieces(1)

        ' A subtracted bracket such as "-(+2x)" is unwrapped and negated, so the next step is
        ' shown as an addition: "3x-(+2x)" → "3x+(-2x)".
        If P2.Contains("(") And P2.Substring(0, 1) = "-" Then
            P2 = FmIntoBracket(P2)
            P2 = Mlt("-1", P2)
            Advice.Add("減法は括弧内の符号を変えて加法に直します。" & vbCrLf &
                       Space(3) & "-(+2x) → +(-2x)")
            ' When the negated term's coefficient is +1, an explicit "+" is added inside the
            ' brackets.
            If P2.CoTrim = "+1" Then
                Fm = P1.Make & "+" & "(" & "+" & P2.Make & ")"
            Else
                Fm = P1.Make & "+" & "(" & P2 & ")"
            End If
            Answer.Add(Fm)
        End If

        Pieces = Fm.TakeToPiece
        ' P1 and P2, not the rewritten Fm, feed the remaining steps, so their brackets are removed
        ' here.
        If P1.Contains("(") Then P1 = FmIntoBracket(P1)
        If P2.Contains("(") Then P2 = FmIntoBracket(P2)
        ' The longer hint, which explains implied coefficients of x and -x, is chosen when either
        ' term has a coefficient of ±1.
        If P1.CoTrim = "+1" Or P1.CoTrim = "-1" Or P2.CoTrim = "+1" Or P2.CoTrim = "-1" Then
            Advice.Add("係数の和を括弧でかこみ、文字をつけます。" & vbCrLf &
                       Space(3) & "-2x+4x" & Space(2) & "=(-2+4)x" & vbCrLf &
                       "+x の係数は +1、x の係数は 1、-x の係数は -1 です。")
        Else
            Advice.Add("係数の和を括弧でかこみ、文字をつけます。" & vbCrLf &
                       Space(3) & "-2x+4x" & Space(2) & "=(-2+4)x")
        End If

        ' Both coefficients are written inside one pair of brackets, and the letter part is taken
        ' from P1 only: "-2x" and "+4x" give "(-2+4)x".
        Fm = ("(" & P1.CoTrim & P2.CoTrim & ")").Make & P1.VarTrim

        Answer.Add(Fm)
        Advice.Add("括弧の中を計算します。")
        Fm = P1.Add(P2).Make
        Answer.Add(Fm)

        Advice.Add("end")
        Answer.Add("答　" & Fm)
    End Sub

    ''' <summary>
    ''' 計算の種類をとり出します
    ''' </summary>
    Private Function GetCalcType(ByVal Fm As String) As String
        Dim Calc As String = ""
        ' Any input with "[" and "]" plus a "×" is classified as "[P]/C×C". Without a "×" the
        ' empty string is returned, and Main then does nothing.
        If Fm.Contains("[") And Fm.Contains("]") Then
            Dim Kakko1 As Integer = Fm.IndexOf("[")
            Dim Kakko2 As Integer = Fm.IndexOf("]")
            Dim SlashX As Integer = Fm.IndexOf("×")
            If SlashX = -1 Then Return Calc
            Dim Num1 As String = "(" & Fm.Substring(Kakko1 + 1, Kakko2 - Kakko1 - 1) & ")"
            ' Kakko2 + 2 skips both the "]" and the "/" that follows it.
            Dim Num2 As String = Fm.Substring(Kakko2 + 2, SlashX - Kakko2 - 2)
            Dim Num3 As String = Fm.Substring(SlashX + 1)

            Calc = "[P]/C×C"

        ElseIf Fm.Contains("×") Then
            ' A "×" takes priority over "÷". Each factor's type is joined with "×", and
            ' Substring(1) drops the leading separator.
            Dim sepFm() As String = Fm.Split("×")
            For Each p As String In sepFm
                Calc += "×" & PieceType(p)
            Next
            Calc = Calc.Substring(1)

        ElseIf Fm.Contains("÷") Then
            Dim sepFm() As String = Fm.Split("÷")
            For Each p As String In sepFm
                Calc += "÷" & PieceType(p)
            Next
            Calc = Calc.Substring(1)
        Else
            ' Without "×" or "÷", the additive pieces are typed and joined with "@", giving codes
            ' such as "M@M" or "(P)@C(P)".
            Dim sepFm() As String = Fm.TakeToPiece
            For Each p As String In sepFm
                Calc += "@" & PieceType(p)
            Next
            Calc = Calc.Substring(1)

        End If

        Return Calc
    End Function
    ''' <summary>
    ''' 式の一部が単項、多項かを判定し、（）でくくります
    ''' </summary>
    ''' <param name="Piece">判定する式</param>
    Private Function PieceType(ByVal Piece As String) As String
        Dim PT As String
        Dim Letter As New Regex("[a-z]")
        ' Codes are "M" for a term with a letter and "C" for a number. "(M)" and bracketed "C" are
        ' the bracketed forms. "(P)" is a bracketed polynomial with coefficient ±1, and "C(P)" has
        ' any other coefficient. Example: "-2(x+1)" → "C(P)", while "-(x+1)" → "(P)".
        If Piece.Contains("(") Then
            Dim Fm As String = FmIntoBracket(Piece)
            If IsMonomial(Fm) And Letter.IsMatch(Piece) Then
                PT = "(M)"
            ElseIf IsMonomial(Fm) And Not Letter.IsMatch(Piece) Then
                PT = "C"
            ElseIf Not IsMonomial(Fm) And Not (CoBracket(Piece) = "+1" Or CoBracket(Piece) = "-1") Then
                PT = "C(P)"
            Else
                PT = "(P)"
            End If
        Else
            If Letter.IsMatch(Piece) Then
                PT = "M"
            Else
                PT = "C"
            End If
        End If

        PieceType = PT
        Return PieceType
    End Function

    ''' <summary>
    ''' 単項式かどうかの判別
    ''' </summary>
    ''' <param name="Term">調べる式</param>
    ''' <returns>単項式ならTrue</returns>
    Private Function IsMonomial(ByVal Term As String) As Boolean
        Dim IsMono As Boolean
        ' A leading sign is skipped, so "-2x" counts as one term. Any later "+" or "-" makes it a
        ' polynomial, e.g. "2x-1" → False. An empty Term makes Substring throw.
        If Term.Substring(0, 1) Like "[-+]" Then Term = Term.Substring(1)
        If Term.Contains("-") Or Term.Contains("+") Then
            IsMono = False
        Else
            IsMono = True
        End If
        IsMonomial = IsMono
        Return IsMonomial
    End Function
    ''' <summary>
    ''' 式の中から括弧内の式をとり出します
    ''' </summary>
    Private Function FmIntoBracket(ByVal Fm As String) As String
        Dim Kakko1, Kakko2 As Integer
        Dim FmBra As String

        Kakko1 = Fm.IndexOf("(")
        Kakko2 = Fm.IndexOf(")")
        ' Reads only up to the first ")", so for "(2x)×(3)" the result is "2x". Without both
        ' parentheses, Substring throws.
        FmBra = Fm.Substring(Kakko1 + 1, Kakko2 - Kakko1 - 1)
        FmIntoBracket = FmBra
        Return FmIntoBracket
    End Function
    ''' <summary>
    ''' Returns the text before the first "(": "-3(x+1)" → "-3", "(x+1)" → "+1", "-(x+1)" → "-1".
    ''' Input without "(" makes Substring(-1) throw.
    ''' </summary>
    Private Function CoBracket(ByVal Fm As String) As String
        Dim Kakko1 As Integer
        Dim Fm1 As String

        Kakko1 = Fm.IndexOf("(")
        Fm1 = Fm.Substring(Kakko1)
        ' Replace removes every copy of the bracket text, leaving only the prefix.
        Fm = Fm.Replace(Fm1, "")
        Select Case Fm
            Case "", "+"
                Fm = "+1"
            Case "-"
                Fm = "-1"
        End Select

        CoBracket = Fm
        Return CoBracket
    End Function

    ''' <summary>
    ''' 文字の項は左側に、数の項は右側に集めます
    ''' </summary>
    Private Function GatherMates(ByVal Term() As String) As String()
        Dim Mates As New List(Of String)
        For Each t As String In Term
            ' A term with a non-empty letter part gets key "a", and a number term gets "b".
            If t.VarTrim <> "" Then
                Mates.Add("a")
            Else
                Mates.Add("b")
            End If
        Next
        ' Sorts the caller's array in place by the temporary key copy and returns that same array,
        ' so letter terms come first.
        Array.Sort(Mates.ToArray, Term)
        Return Term
    End Function


End Class
