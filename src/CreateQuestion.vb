''' <summary>
''' Builds a list of cQ different algebra expression strings of one chosen kind, qType 1 to 10, each
''' in a single variable picked by GetVar. The constructor calls one QuestN generator per item and
''' stores the strings in Ques, and ResultQues hands that list out. Every generator draws from the
''' shared cRnd instance. Each one loops on random signed coefficients until its range and
''' non-cancelling conditions hold, then assembles the text with SignAdd and Make. If IsDistinct
''' finds any repeated string, the whole batch is discarded and rebuilt from the first item.
''' </summary>
Public Class CreateQuestion '選択された問題タイプ、問題数に従って問題文を作成
    ''' <summary>
    ''' Shared by every generator and by GetVar, so all draws for one batch come from a single
    ''' random sequence.
    ''' </summary>
    Dim cRnd As New Random
    ''' <summary>
    ''' Filled by the constructor and returned as-is by ResultQues; it is cleared and refilled
    ''' whenever the batch contains a repeated string.
    ''' </summary>
    Dim Ques As New List(Of String)

    Sub New(qType As Integer, cQ As Integer)
' Jump target for regeneration: the For loop restarts at i = 1 with an empty Ques.
LOOP01:
        ' A qType outside 1 to 10 matches no Case, so nothing is added and the result is an empty
        ' list.
        For i = 1 To cQ
            Select Case qType
                Case 1
                    Ques.Add(Quest1())
                Case 2
                    Ques.Add(Quest2())
                Case 3
                    Ques.Add(Quest3())
                Case 4
                    Ques.Add(Quest4())
                Case 5
                    Dim x As String = Quest5()
                    ' For the first three division items (i = 1, 2, 3), Quest5 is redrawn until
                    ' its text has no '/', which means it did not come from the fraction branch;
                    ' later items may hold fractions.
                    If i < 4 Then
                        Do While x.Contains("/")
                            x = Quest5()
                        Loop
                    End If
                    Ques.Add(x)
                Case 6
                    Ques.Add(Quest6())
                Case 7
                    Ques.Add(Quest7())
                Case 8
                    Ques.Add(Quest8())
                Case 9
                    Ques.Add(Quest9())
                Case 10
                    Ques.Add(Quest10())
            End Select
        Next
        ' The check runs only after all cQ items exist, and any repeat throws away the entire
        ' batch rather than one item. The loop therefore ends only once a single pass produces cQ
        ' mutually different strings.
        Do While IsDistinct(Ques) <> True
            Ques.Clear()
            GoTo LOOP01
        Loop
    End Sub
    ''' <summary>
    ''' Compares the count before and after Distinct, e.g. {a, b, a} gives 3 against 2, so False.
    ''' Reassigning the parameter Ques rebinds only the local reference, so the field list is left
    ''' untouched.
    ''' </summary>
    Private Function IsDistinct(Ques As List(Of String)) As Boolean '重複している問題文が作成されたか否か処理
        Dim T1 As Integer = Ques.Count
        Ques = Ques.Distinct.ToList
        Dim T2 As Integer = Ques.Count
        If T1 = T2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the field list itself, so changes made by the caller show up in this object's Ques.
    ''' </summary>
    Public Function ResultQues() As List(Of String) '作成した問題集合を返す
        Return Ques
    End Function
    ''' <summary>
    ''' Two like terms, e.g. 7x and -4x. Both coefficients start at 10 so the loop runs at least
    ''' once. Each draw is ±1 times 1 to 9, since Math.Pow(-1, PN) is positive for even PN and
    ''' negative for odd, a 50/50 split. A pair is kept only if the combined coefficient stays
    ''' within -9..9 and the magnitudes differ: 7 and -4 give |3| &lt; 10 and 7 ≠ 4, accepted; 5 and
    ''' 5 give 10, rejected.
    ''' </summary>
    Private Function Quest1() As String '単純な追加、減算、正負、ネスト無し
        Dim TVar As String = GetVar()
        Dim n0 As Integer = 10
        Dim n1 As Integer = 10
        Dim PN As Integer
        Do Until Math.Abs(n0 + n1) < 10 And Math.Abs(n0) <> Math.Abs(n1)
            PN = cRnd.Next(0, 10)
            PN = cRnd.Next(0, 10)
            n0 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
        Loop
        Dim s1 As String = SignAdd(n0.ToString) & TVar
        Dim s2 As String = SignAdd(n1.ToString) & TVar
        ' A negative second term is wrapped as +( ) half the time (draws 0 to 4), as -( ) three
        ' times in ten (5 to 7), and left bare otherwise (8, 9). The -( ) form flips that term's
        ' value, e.g. -(-4x) adds 4x.
        If n1 < 0 Then
            Select Case cRnd.Next(0, 10)
                Case 0 To 4
                    s2 = "+(" & s2 & ")"
                Case 5 To 7
                    s2 = "-(" & s2 & ")"
                Case Else
                    s2 = s2
            End Select
        End If
        Dim W As String = s1 & s2
        W = Make(W)
        Return W
    End Function
    ''' <summary>
    ''' Four terms in the order variable, constant, variable, constant, e.g. 3x-2-5x+6. n0 and n2
    ''' are the variable coefficients and n1, n3 the constants. Each like pair must sum to a
    ''' magnitude below 10 and differ in magnitude, so neither pair vanishes after collecting (3 and
    ''' -5 give -2, kept).
    ''' </summary>
    Private Function Quest2() As String '単純な追加、減算、正負、ネスト無し
        Dim TVar As String = GetVar()
        Dim n0 As Integer = 10
        Dim n1 As Integer = 10
        Dim n2 As Integer = 10
        Dim n3 As Integer = 10
        Dim PN As Integer
        Do Until Math.Abs(n0 + n2) < 10 And Math.Abs(n1 + n3) < 10 And Math.Abs(n0) <> Math.Abs(n2) And Math.Abs(n1) <> Math.Abs(n3)
            PN = cRnd.Next(0, 10)
            n0 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n2 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n3 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
        Loop
        Dim s1 As String = SignAdd(n0.ToString) & TVar
        Dim s2 As String = SignAdd(n1.ToString)
        Dim s3 As String = SignAdd(n2.ToString) & TVar
        Dim s4 As String = SignAdd(n3.ToString)
        Dim W As String = s1 & s2 & s3 & s4
        W = Make(W)
        Return W
    End Function
    ''' <summary>
    ''' Two bracketed binomials joined by s0. PN below 6 picks '+' (6 in 10), otherwise '-' (4 in
    ''' 10). The coefficients default to 0, so the test |n0| &lt;&gt; |n2| fails on entry and each
    ''' loop runs at least once.
    ''' </summary>
    Private Function Quest3() As String 'やや複雑な加減と負と正複数
        Dim TVar As String = GetVar()
        Dim n0, n1, n2, n3 As Integer
        Dim PN As Integer = cRnd.Next(0, 10)
        Dim s0, s1, s2, s3, s4, s5 As String
        Select Case PN
            Case Is < 6
                s0 = "+"
                Do Until Math.Abs(n0 + n2) < 10 And Math.Abs(n1 + n3) < 10 And Math.Abs(n0) <> Math.Abs(n2) And Math.Abs(n1) <> Math.Abs(n3)
                    PN = cRnd.Next(0, 10)
                    n0 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                    PN = cRnd.Next(0, 10)
                    n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                    PN = cRnd.Next(0, 10)
                    n2 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                    PN = cRnd.Next(0, 10)
                    n3 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                Loop
            Case Else
                s0 = "-"
                ' With '-' the second bracket is subtracted, so the bounds apply to differences.
                ' n0 = 4, n2 = -5 gives 4 - (-5) = 9, kept; n0 = 4, n2 = -6 gives 10, rejected.
                Do Until Math.Abs(n0 - n2) < 10 And Math.Abs(n1 - n3) < 10 And Math.Abs(n0) <> Math.Abs(n2) And Math.Abs(n1) <> Math.Abs(n3)
                    PN = cRnd.Next(0, 10)
                    n0 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                    PN = cRnd.Next(0, 10)
                    n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                    PN = cRnd.Next(0, 10)
                    n2 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                    PN = cRnd.Next(0, 10)
                    n3 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
                Loop
        End Select
        s1 = SignAdd(n0.ToString) & TVar
        s2 = SignAdd(n1.ToString)
        s3 = SignAdd(n2.ToString) & TVar
        s4 = SignAdd(n3.ToString)
        s5 = Make("(" & s1 & s2 & ")" & s0 & "(" & s3 & s4 & ")")
        Return s5
    End Function
    ''' <summary>
    ''' A monomial times a number, e.g. (-3x)×4 or 4×(-3x). n0 is the variable's coefficient (±1..9)
    ''' and n1 the factor (±2..9). The product must stay below 25 in magnitude, and n0 may not be
    ''' +1, though -1 is allowed. Example: -3 and 4 give 12, accepted; 5 and 5 give 25, rejected.
    ''' </summary>
    Private Function Quest4() As String '乗法、ネスト無し、単数
        Dim TVar As String = GetVar()
        Dim n0 As Integer = 25
        Dim n1 As Integer = 25
        Dim PN As Integer
        Do Until Math.Abs(n0 * n1) < 25 And n0 <> 1
            PN = cRnd.Next(0, 10)
            n0 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n1 = Math.Pow(-1, PN) * cRnd.Next(2, 10)
        Loop
        Dim s1 As String
        Dim s2 As String
        ' Negative operands are bracketed, so neither side of the × is a bare negative number.
        If n0 < 0 Then
            s1 = "(" & Make((n0.ToString) & TVar) & ")"
        Else
            s1 = Make((n0.ToString) & TVar)
        End If
        If n1 < 0 Then
            s2 = "(" & n1.ToString & ")"
        Else
            s2 = n1.ToString
        End If
        ' Next(0, 2) yields 0 or 1, choosing the operand order with equal odds.
        Dim s3 As Integer = cRnd.Next(0, 2)
        Select Case s3
            Case 0
                Dim s5 As String = s1 & "×" & s2
                Return s5
            Case Else
                Dim s5 As String = s2 & "×" & s1
                Return s5
        End Select
    End Function
    ''' <summary>
    ''' A monomial divided by a number or fraction, e.g. 12x÷3. na holds eleven candidate values at
    ''' indexes 0 to 10, and s3 chooses the three branches in the ratio 3 : 5 : 2.
    ''' </summary>
    Private Function Quest5() As String '除法、ネスト無し、単数
        Dim TVar As String = GetVar()
        Dim na(10) As String
        na(0) = 1
        na(1) = 2
        na(2) = 3
        na(3) = 4
        na(4) = 5
        na(5) = 6
        na(6) = 8
        na(7) = 9
        na(8) = 12
        na(9) = 15
        na(10) = 18
        Dim s1 As String
        Dim s2 As String
        Dim s3 As Integer = cRnd.Next(0, 10)
        Select Case s3
            ' Non-exact quotient. j and k come from indexes 1 to 10 only, skipping index 0, and
            ' are redrawn until they differ and j is not a multiple of k. Example: j = 9, k = 6
            ' gives 9 Mod 6 = 3, accepted, so the term is 9x over 6; j = 12, k = 6 is rejected.
            Case 0 To 2
                Dim j As Integer = 1
                Dim k As Integer = 1
                Do Until (j <> k) And (j Mod k <> 0)
                    j = na(cRnd.Next(1, 11))
                    k = na(cRnd.Next(1, 11))
                Loop
                s2 = j.ToString & TVar
                s1 = k.ToString
            ' Exact quotient. The dividend is built as k*j, so the result is always kx; e.g. k =
            ' 4, j = 3 gives 12x÷3.
            Case 3 To 7
                Dim k As Integer = cRnd.Next(1, 10)
                Dim j As Integer = cRnd.Next(2, 10)
                s2 = (k * j).ToString & TVar
                s1 = j.ToString
            ' Fraction operands. Each pair is divided by MathFunction.GCD of the pair and written
            ' as p/q when the denominator is not 1, and the loop repeats while either side is
            ' exactly 1. Example: j = 12, k = 18 with GCD 6 makes the dividend 2/3 followed by the
            ' variable. This is the only branch whose text can contain '/', which is what the
            ' constructor tests for.
            Case Else
                s1 = "1"
                s2 = "1" & TVar
                Do Until (s1 <> "1") And (s2 <> "1" & TVar)
                    Dim j As Integer = na(cRnd.Next(0, 11))
                    Dim k As Integer = na(cRnd.Next(0, 11))
                    Dim A As Integer = MathFunction.GCD(j, k)
                    j = j \ A
                    k = k \ A
                    Dim l As Integer = na(cRnd.Next(0, 11))
                    Dim m As Integer = na(cRnd.Next(0, 11))
                    A = MathFunction.GCD(l, m)
                    l = l \ A
                    m = m \ A
                    If k = 1 Then
                        s2 = j.ToString & TVar
                    Else
                        s2 = j.ToString & "/" & k.ToString & TVar
                    End If
                    If m = 1 Then
                        s1 = l.ToString
                    Else
                        s1 = l.ToString & "/" & m.ToString
                    End If
                Loop
        End Select
        ' Dividend and divisor are negated independently, each with 5 in 10 odds (odd draws), and
        ' wrapped as (- ).
        Select Case cRnd.Next(0, 10)
            Case 1, 3, 5, 7, 9
                s2 = "(-" & s2 & ")"
        End Select
        Select Case cRnd.Next(0, 10)
            Case 1, 3, 5, 7, 9
                s1 = "(-" & s1 & ")"
        End Select
        Dim s4 As String = MathFunction.Make(s2) & "÷" & MathFunction.Make(s1)
        Return s4
    End Function
    ''' <summary>
    ''' A number times a bracketed binomial, e.g. 3(2x-5). The inner pair n1, n2 must differ in
    ''' magnitude. n0 is still 0 while they are drawn, which makes the first loop run at least once.
    ''' </summary>
    Private Function Quest6() As String '乗法、下記単数、ネストあり
        Dim TVar As String = GetVar()
        Dim n0, n1, n2 As Integer
        Dim s0, s1, s2, s3 As String
        Dim PN As Integer
        Do Until (Math.Abs(n1) <> Math.Abs(n2)) And (Math.Abs(n0) <> Math.Abs(n1)) And (Math.Abs(n0) <> Math.Abs(n2))
            PN = cRnd.Next(0, 10)
            n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n2 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
        Loop
        Dim W1 As Integer
        If Math.Abs(n1) > Math.Abs(n2) Then
            W1 = Math.Abs(n1)
        Else
            W1 = Math.Abs(n2)
        End If
        ' W1 is the exclusive upper bound for the multiplier and shrinks as the larger inner
        ' coefficient grows: a maximum of 1..5 gives 10, 6 or 7 gives 7, and 8 or 9 gives 6.
        ' Example: a maximum of 8 allows a positive multiplier of 2..5 or a negative one of
        ' -1..-5.
        Select Case W1
            Case 1 To 5
                W1 = 10
            Case 6, 7
                W1 = 7
            Case Else
                W1 = 6
        End Select
        PN = cRnd.Next(0, 10)
        ' The multiplier is positive, from 2 up, 7 times in 10, and negative, from -1 down,
        ' otherwise. Either way its magnitude must differ from both inner coefficients.
        Select Case PN
            Case Is < 7
                Do Until (n0 <> 0) And (Math.Abs(n0) <> Math.Abs(n1)) And (Math.Abs(n0) <> Math.Abs(n2))
                    n0 = cRnd.Next(2, W1)
                Loop
            Case Else
                Do Until (n0 <> 0) And (Math.Abs(n0) <> Math.Abs(n1)) And (Math.Abs(n0) <> Math.Abs(n2))
                    n0 = 0 - cRnd.Next(1, W1)
                Loop
        End Select
        s0 = n0.ToString
        s1 = SignAdd(n1.ToString) & TVar
        s2 = SignAdd(n2.ToString)
        s3 = s0 & "(" & s1 & s2 & ")"
        s3 = Make(s3)
        Return s3
    End Function
    ''' <summary>
    ''' Like Quest6 but with the multiplier after the bracket, e.g. (4x-3)×(-2). n2 starts at 0, so
    ''' the multiplier loop always runs, and a negative n2 is bracketed after the ×.
    ''' </summary>
    Private Function Quest7() As String '乗法、下記逆単数、ネストあり
        Dim TVar As String = GetVar()
        Dim n0, n1, n2 As Integer
        Dim s0, s1, s2, s3 As String
        Dim PN As Integer
        Do Until (Math.Abs(n0) <> Math.Abs(n1)) And (Math.Abs(n2) <> Math.Abs(n0)) And (Math.Abs(n2) <> Math.Abs(n1))
            PN = cRnd.Next(0, 10)
            n0 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
        Loop
        Dim W1 As Integer
        If Math.Abs(n0) > Math.Abs(n1) Then
            W1 = Math.Abs(n0)
        Else
            W1 = Math.Abs(n1)
        End If
        Select Case W1
            Case 1 To 5
                W1 = 10
            Case 6, 7
                W1 = 7
            Case Else
                W1 = 6
        End Select
        PN = cRnd.Next(0, 10)
        Select Case PN
            Case Is < 7
                Do Until (n2 <> 0) And (Math.Abs(n2) <> Math.Abs(n0)) And (Math.Abs(n2) <> Math.Abs(n1))
                    n2 = cRnd.Next(2, W1)
                Loop
            Case Else
                Do Until (n2 <> 0) And (Math.Abs(n2) <> Math.Abs(n0)) And (Math.Abs(n2) <> Math.Abs(n1))
                    n2 = 0 - cRnd.Next(1, W1)
                Loop
        End Select
        s0 = SignAdd(n0.ToString) & TVar
        s1 = SignAdd(n1.ToString)
        If n2 < 0 Then
            s2 = "(" & n2.ToString & ")"
        Else
            s2 = n2.ToString
        End If
        s3 = Make("(" & s0 & s1 & ")" & "×" & s2)
        Return s3
    End Function
    ''' <summary>
    ''' A binomial divided by a number with an exact result, e.g. (12x-6)÷(-3). n0 fixes the
    ''' divisor's sign and n1 the constant term's sign relative to it: 5 in 10 both are +1, 3 in 10
    ''' only the divisor is negative, and 2 in 10 both are -1.
    ''' </summary>
    Private Function Quest8() As String '除法、一部単数。それ以外はネスト無し
        Dim TVar As String = GetVar()
        Dim n0, n1 As Integer
        Dim PN As Integer = cRnd.Next(0, 10)
        Select Case PN
            Case 0 To 4
                n1 = 1
                n0 = 1
            Case 5 To 7 '正負の組み合わせ
                n1 = 1
                n0 = -1
            Case Else
                n1 = -1
                n0 = -1
        End Select
        Dim nn0, nn1 As Integer
        nn0 = 50
        nn1 = 70
        ' nn0 and nn1 start at their limits, so the loop runs at least once. PN is the divisor
        ' (magnitude 2..9), nn0 = A·|PN| is always positive, and nn1 = n1·B·PN with B ≠ A, so both
        ' terms divide exactly. Example: n0 = -1, n1 = 1, PN = -3, A = 4, B = 2 give nn0 = 12 and
        ' nn1 = -6, with quotient -4x + 2.
        Do Until Math.Abs(nn0) < 50 And Math.Abs(nn1) < 70
            PN = n0 * cRnd.Next(2, 10)
            Dim A As Integer = cRnd.Next(1, 10)
            nn0 = A * Math.Abs(PN)
            Dim B As Integer = A
            Do While B = A
                B = cRnd.Next(1, 10)
            Loop
            nn1 = n1 * B * PN
        Loop
        Dim s3 As String
        If PN < 0 Then
            s3 = "(" & PN.ToString & ")"
        Else
            s3 = PN.ToString
        End If
        Dim s1 As String = SignAdd(nn0.ToString) & TVar
        Dim s2 As String = SignAdd(nn1.ToString)
        Dim s4 As String = Make("(" & s1 & s2 & ")") & "÷" & s3
        Return s4
    End Function
    ''' <summary>
    ''' A bracketed binomial divided by n2 and multiplied by n22, e.g. [3x-2]/3×(-12). n0 (1..9) and
    ''' n1 (±1..9) both start at 1, so they are redrawn until their magnitudes differ.
    ''' </summary>
    Private Function Quest9() As String '除法、一部単数。それ以外はネストあり
        Dim TVar As String = GetVar()
        Dim n0 As Integer = 1 'か掛かる変数の乗数
        Dim n1 As Integer = 1 '掛ける２項の内後，方
        Dim PN As Integer
        Do While n0 = Math.Abs(n1)
            n0 = cRnd.Next(1, 10)
            PN = cRnd.Next(0, 10)
            n1 = Math.Pow(-1, PN) * cRnd.Next(1, 10)
        Loop
        Dim n2 As Integer = 2
        Dim n22 As Integer = 1
        ' n22 (±4..19, positive 7 in 10) must be a multiple of n2 (2..9) other than n2 itself, so
        ' n22/n2 is a whole number of at least 2 in magnitude. Example: n2 = 3, n22 = -12 gives
        ' -12 Mod 3 = 0 and 3 ≠ 12, accepted, with factor -4.
        Do Until (n22 Mod n2 = 0) And (n2 <> Math.Abs(n22))
            n2 = cRnd.Next(2, 10)
            PN = cRnd.Next(0, 10)
            Select Case PN
                Case Is < 7
                    n22 = cRnd.Next(4, 20)
                Case Else
                    n22 = 0 - cRnd.Next(4, 20)
            End Select
        Loop
        Dim s0 As String = SignAdd(n0) & TVar
        Dim s1 As String = SignAdd(n1)
        Dim s2 As String = n2.ToString
        Dim s3 As String
        If n22 < 0 Then
            s3 = "(" & n22.ToString & ")"
        Else
            s3 = n22.ToString
        End If
        ' Only the variable term goes through Make; the constant, divisor and factor are
        ' concatenated as built.
        Dim s4 As String = "[" & Make(s0) & s1 & "]" & "/" & s2 & "×" & s3
        Return s4
    End Function
    ''' <summary>
    ''' A sum of two scaled binomials, e.g. 2(-3x-1)-(-2x-4). n4 and n5 are the outer multipliers
    ''' (±1..9, positive 7 in 10). Every inner coefficient is negative, with magnitude from 1 to n01
    ''' \ |multiplier| - 1, so each product stays below 20 in magnitude. Example: n4 = 3 gives 20 \
    ''' 3 = 6, so inner values run -1..-5.
    ''' </summary>
    Private Function Quest10() As String '一部ネストあり，計算量は控えめ，複雑化を回避
        Dim TVar As String = GetVar()
        Dim n0, n1, n2, n3, n4, n5 As Integer
        Dim n01 As Integer = 20
        Dim PN As Integer
        ' All six start at 0, so the |n4| <> |n5| test fails and the loop runs at least once. A
        ' draw is kept only when the collected x coefficient is nonzero and under 10 in magnitude,
        ' the collected constant is under 10, and the multipliers and each inner pair differ in
        ' magnitude. Example: n4 = 2, n0 = -3, n1 = -1, n5 = -1, n2 = -2, n3 = -4 give x
        ' coefficient -4 and constant 2, accepted.
        Do Until Math.Abs(n4 * n0 + n5 * n2) < 10 And Math.Abs(n4 * n0 + n5 * n2) > 0 And Math.Abs(n4 * n1 + n5 * n3) < 10 And Math.Abs(n4) <> Math.Abs(n5) And Math.Abs(n0) <> Math.Abs(n1) And Math.Abs(n2) <> Math.Abs(n3)
            PN = cRnd.Next(0, 10)
            Select Case PN
                Case Is < 7
                    n4 = cRnd.Next(1, 10)
                Case Else
                    n4 = 0 - cRnd.Next(1, 10)
            End Select
            PN = cRnd.Next(0, 10)
            n0 = -1 * cRnd.Next(1, (n01 \ Math.Abs(n4)))
            PN = cRnd.Next(0, 10)
            n1 = -1 * cRnd.Next(1, (n01 \ Math.Abs(n4)))
            PN = cRnd.Next(0, 10)
            Select Case PN
                Case Is < 7
                    n5 = cRnd.Next(1, 10)
                Case Else
                    n5 = 0 - cRnd.Next(1, 10)
            End Select
            PN = cRnd.Next(0, 10)
            n2 = -1 * cRnd.Next(1, (n01 \ Math.Abs(n5)))
            PN = cRnd.Next(0, 10)
            n3 = -1 * cRnd.Next(1, (n01 \ Math.Abs(n5)))
        Loop
        Dim s0, s1, s2, s3, s4, s5, s6 As String
        s0 = SignAdd(n0.ToString) & TVar
        s1 = SignAdd(n1.ToString)
        s2 = SignAdd(n2.ToString) & TVar
        s3 = SignAdd(n3.ToString)
        s4 = SignAdd(n4.ToString)
        s5 = SignAdd(n5.ToString)
        s6 = Make(s4 & "(" & s0 & s1 & ")" & s5 & "(" & s2 & s3 & ")")
        Return s6
    End Function
    ''' <summary>
    ''' Next(0, 6) gives six equally likely values, so a is chosen 2 in 6, x 3 in 6 and y 1 in 6.
    ''' </summary>
    Private Function GetVar() As String '問題文の変数を決める
        Select Case cRnd.Next(0, 6)
            Case 0, 1
                Return "a"
            Case 2 To 4
                Return "x"
            Case Else
                Return "y"
        End Select
    End Function

End Class
