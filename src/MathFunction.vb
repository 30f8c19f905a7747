' Manipulates algebraic expressions held as strings, where each term is a sign, a coefficient
' (integer, decimal or fraction) and a run of letters. Restore rewrites input into a signed form
' with explicit coefficients, which TakeToPiece, CombineLikeTerms, Transpose and RemoveBrackets
' need before they split at top-level signs and "=". Add, Mlt, Div and Div2 turn coefficients into
' fractions with CoTrim and CFract, reduce them with GCD and reattach the letters found by
' VarTrim. Make turns the signed form back into display form.
Imports System.Text.RegularExpressions

Module MathFunction

    'Restore,RestoreSub(Private)
    Function Restore(Fm As String) As String
        ' Each "(" is paired with the next ")", so brackets are taken as unnested; each bracket's
        ' content, then each side of the first "=", goes through RestoreSub. Example "2x-(x+3)"
        ' becomes "+2x-(+1x+3)" and then "+2x-1(+1x+3)".
        If Fm.Contains("(") Then
            Dim i As Integer = 0
            Do Until Fm.IndexOf("(", i) = -1
                i = Fm.IndexOf("(", i)
                Dim m As Integer = Fm.IndexOf(")", i)
                Dim pre As String = Fm.Substring(0, i + 1)
                Dim back As String = Fm.Substring(m)
                Dim takeout As String = Fm.Substring(i + 1, m - i - 1)
                takeout = RestoreSub(takeout)
                Fm = pre & takeout & back
                i = (pre & takeout).Length
            Loop
        End If
        If Fm.Contains("=") Then
            Dim i As Integer = Fm.IndexOf("=")
            Dim left_formula As String = Fm.Substring(0, i)
            Dim right_formula As String = Fm.Substring(i + 1)
            left_formula = RestoreSub(left_formula)
            right_formula = RestoreSub(right_formula)
            Fm = left_formula & "=" & right_formula
        Else
            Fm = RestoreSub(Fm)
        End If
        ' A bracket after a sign, after "=" or at the start gets coefficient 1, so RemoveBrackets
        ' always finds a signed multiplier before each "(".
        Fm = Fm.Replace("+(", "+1(") : Fm = Fm.Replace("-(", "-1(") : Fm = Fm.Replace("=(", "=+1(")
        If Fm.StartsWith("(") Then Fm = "+1" & Fm
        Return Fm
    End Function
    ''' <summary>
    ''' Gives a letter that follows a sign or starts the string an explicit 1, and a leading digit a
    ''' "+". Empty input throws at the first-character check.
    ''' </summary>
    Private Function RestoreSub(Fm As String) As String
        For Each P As String In GetVars(Fm)
            Fm = Fm.Replace("-" & P, "-1" & P)
            Fm = Fm.Replace("+" & P, "+1" & P)
            If Fm.Substring(0, 1) = P Then Fm = "+1" & Fm
        Next
        If Regex.IsMatch(Fm.Substring(0, 1), "[0-9]") Then
            Fm = "+" & Fm
        End If
        Return Fm
    End Function

    'GetVars,TakeToPiece,CombineLikeTerms,Transpose
    Function GetVars(Fm As String) As List(Of String)
        'Fm:求めたい変数の種類を含む文字列
        'return：List(Of String) 符号なし
        Dim Result As New List(Of String)
        ' Collects lowercase a to z only, so uppercase letters, powers and digits are ignored;
        ' Distinct keeps first-appearance order.
        For Each P As Char In Fm
            If Regex.IsMatch(P, "[a-z]") Then
                Result.Add(P)
            End If
        Next
        Result = Result.Distinct.ToList
        Return Result
    End Function
    ''' <summary>
    ''' Splits at top-level signs and "=", each piece keeping its sign. Ot counts every bracket
    ''' character, so an odd count means inside an unnested bracket, where signs are masked as "#"
    ''' and "$" until after the split. Example "+2(x-1)+3" gives "+2(x-1)" and "+3". "=" becomes a
    ''' piece of its own only when a sign follows it, which Restore ensures.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function TakeToPiece(Fm As String) As String()
        '(を使って展開された要素を切り離す
        Dim Ot As Integer = 0
        For n As Integer = 0 To Fm.Length - 1
            If Fm.Substring(n, 1) Like "[()]" Then Ot += 1
            If (Ot Mod 2 = 1) And (Fm.Substring(n, 1) = "+") Then Fm = Fm.Substring(0, n) & "#" & Fm.Substring(n + 1)
            If (Ot Mod 2 = 1) And (Fm.Substring(n, 1) = "-") Then Fm = Fm.Substring(0, n) & "$" & Fm.Substring(n + 1)
        Next
        Fm = Fm.Replace("-", "@-") : Fm = Fm.Replace("+", "@+") : Fm = Fm.Replace("=", "@=")
        Fm = Fm.Replace("#", "+") : Fm = Fm.Replace("$", "-")
        Dim Pieces As List(Of String) = Fm.Split("@").ToList
        If Pieces(0) = "" Then Pieces.RemoveAt(0)
        Return Pieces.ToArray
    End Function
    ''' <summary>
    ''' Pieces with the same letter part are summed into the earlier one and the later one is marked
    ''' "@". Constants share the empty letter part and merge too. A sum of "+0" removes both pieces.
    ''' Only pieces on the same side of "=" are combined.
    ''' Example: "2x-3+4x-x" gives "+5x-3".
    ''' </summary>
    Function CombineLikeTerms(Fm As String) As String
        '同類項をまとめる
        Fm = Restore(Fm)
        Dim Pieces() As String = TakeToPiece(Fm)
        ' eq is -1 when there is no "=", which puts every index on the same side for the test
        ' below.
        Dim eq As Integer = Array.IndexOf(Pieces, "=")
        For n1 As Integer = 0 To Pieces.Length - 1
            For n2 As Integer = n1 + 1 To Pieces.Length - 1
                If (Pieces(n1) <> "@") And (Pieces(n2) <> "@") And (Pieces(n1) <> "=") And (Pieces(n2) <> "=") And ((n1 > eq) = (n2 > eq)) Then
                    ' Letter parts are compared as written, so "xy" and "yx" are not combined.
                    If VarTrim(Pieces(n1)) = VarTrim(Pieces(n2)) Then
                        ' Add keeps the letters of its first argument, so the merged piece stays
                        ' at n1's position.
                        If Add(Pieces(n1), Pieces(n2)) = "+0" Then
                            Pieces(n1) = "@"
                            Pieces(n2) = "@"
                        Else
                            Pieces(n1) = Add(Pieces(n1), Pieces(n2))
                        End If
                        Pieces(n2) = "@"
                    End If
                End If
            Next
        Next
        Fm = ""
        For Each P As String In Pieces
            If P <> "@" Then Fm = Fm & P
        Next
        Return Fm
    End Function
    ''' <summary>
    ''' Moves letter pieces to the left, negated when taken from the right, and constant pieces to
    ''' the right, negated when taken from the left, without combining them. Example "2x+3=x-5"
    ''' becomes "+2x-1x=-5-3". Pieces equal to "+0" or "-0" are dropped.
    ''' </summary>
    Function Transpose(Fm As String) As String
        Fm = Restore(Fm)
        Dim Pieces() As String = TakeToPiece(Fm)
        Dim eq As Integer = Array.IndexOf(Pieces, "=")
        Dim left As New List(Of String)
        Dim right As New List(Of String)
        For n As Integer = 0 To Pieces.Length - 1
            If (VarTrim(Pieces(n)) <> "") And (n < eq) Then left.Add(Pieces(n))
            If (VarTrim(Pieces(n)) <> "") And (n > eq) Then left.Add(Mlt("-1", Pieces(n)))
        Next
        For n As Integer = eq + 1 To Pieces.Length - 1
            If (VarTrim(Pieces(n)) = "") Then right.Add(Pieces(n))
        Next
        For n As Integer = 0 To eq - 1
            If (VarTrim(Pieces(n)) = "") Then right.Add(Mlt("-1", Pieces(n)))
        Next

        Fm = ""
        For Each P As String In left
            If (P <> "+0") And (P <> "-0") Then
                Fm = Fm & P
            End If
        Next
        Fm = Fm & "="
        ' An empty right list also passes All, so the right side becomes "+0" when no nonzero
        ' constant remains.
        If right.All(Function(P) (P = "+0") Or (P = "-0")) Then
            Fm = Fm & "+0"
        Else
            For Each P As String In right
                If (P <> "+0") And (P <> "-0") Then
                    Fm = Fm & P
                End If
            Next
        End If

        Return Fm
    End Function
    ''' <summary>
    ''' Drops a coefficient 1 before a letter or bracket, a leading "+", and a "+" after "=" or "(".
    ''' Example "+1x-1y=+3" gives "x-y=3".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Make(Fm As String) As String
        For Each P As String In GetVars(Fm)
            Fm = Fm.Replace("-1" & P, "-" & P)
            Fm = Fm.Replace("+1" & P, "+" & P)
        Next
        Fm = Fm.Replace("+1(", "+(") : Fm = Fm.Replace("-1(", "-(")
        If Fm.StartsWith("+") Then Fm = Fm.Substring(1)
        Fm = Fm.Replace("=+", "=")
        Fm = Fm.Replace("(+", "(")
        Return Fm
    End Function

    '基本計算
    '文字列として渡されたものは先頭に符号（必ず付加する）がついており、想定された仕様と違うものには起こらない
    '符号がない場合は符号をつけてだけ返す
    '必要なもの：CoTrim,VarTrim,AddSign,CFract,PointUnder,
    'GCD,LCM,Add,Mlt,Inverse,Div→残りは要素を繋げる操作
    <System.Runtime.CompilerServices.Extension>
    Function CoTrim(Term As String) As String
        ' Removes letters and powers, leaving the signed coefficient; a bare sign or nothing means
        ' 1, and "0" is written "+0". Example "-x²" gives "-1", "3/2ab" gives "+3/2".
        Dim letter As New Regex("[a-zA-Z²³]")
        Term = letter.Replace(Term, "")
        Select Case Term
            Case "-"
                Return "-1"
            Case "+", ""
                Return "+1"
            Case "0", "+0"
                Return "+0"
        End Select
        Return AddSign(Term)
    End Function
    ''' <summary>
    ''' Keeps everything except signs, digits, "." and "/", so letters, powers, brackets and "="
    ''' remain. Example "-3/2xy" gives "xy".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function VarTrim(Term As String) As String
        Dim digits As New Regex("[-+0-9./]")
        Return digits.Replace(Term, "")
    End Function
    ''' <summary>
    ''' Input must be non-empty; only a leading "+" or "-" counts as a sign.
    ''' </summary>
    Function AddSign(N As String) As String
        If Regex.IsMatch(N.Substring(0, 1), "[^-+]") Then
            N = "+" & N
        End If
        Return N
    End Function
    ''' <summary>
    ''' Example "-0.5" has one decimal place, so it is numerator -5 over 10, reduced by 5 to "-1/2".
    ''' An integer "3" becomes "+3/1"; a fraction is only signed, not reduced.
    ''' </summary>
    Function CFract(N As String) As String
        '小数を分数に変換する
        If N.Contains("/") Then
            CFract = N
        ElseIf N.Contains(".") Then
            Dim Multiply As Integer = PointUnder(N)
            Dim Up As Integer = CInt(N.Replace(".", ""))
            Dim Down As Integer = 10 ^ Multiply
            Dim g As Integer = GCD(Up, Down)
            Up = Up \ g
            Down = Down \ g
            CFract = Up.ToString & "/" & Down.ToString
        Else
            CFract = N & "/1"
        End If
        CFract = AddSign(CFract)
        Return CFract
    End Function
    Function PointUnder(T As String) As Integer
        '小数点以下の桁数を返す
        T = CoTrim(T)
        Dim I As Integer = T.IndexOf(".")
        If I = -1 Then Return 0
        Return T.Length - I - 1
    End Function

    ''' <summary>
    ''' Tries every n from 1 to the larger absolute value and keeps the last common divisor. With
    ''' one argument 0 the result is the other's absolute value, so a zero numerator reduces to 0/1;
    ''' with both 0 the loop never runs and 0 is returned.
    ''' </summary>
    Function GCD(N1 As Integer, N2 As Integer) As Integer
        '最大公約数を返す
        N1 = Math.Abs(N1)
        N2 = Math.Abs(N2)

        Dim Max As Integer
        If N1 > N2 Then Max = N1 Else Max = N2
        For n As Integer = 1 To Max
            If (N1 Mod n = 0) And (N2 Mod n = 0) Then GCD = n
        Next
        Return GCD
    End Function
    Function LCM(N1 As Integer, N2 As Integer) As Integer
        '最小公倍数を返す
        N1 = Math.Abs(N1)
        N2 = Math.Abs(N2)

        Dim g As Integer = GCD(N1, N2)
        ' Equals N1*N2/g. Example 4 and 6: g is 2, giving 2*2*3 = 12.
        LCM = g * (N1 \ g) * (N2 \ g)
        Return LCM
    End Function

    ''' <summary>
    ''' Sums the coefficients as fractions by cross-multiplying and reducing, then attaches T1's
    ''' letters; T2's letters are not read, so callers must match them first, as CombineLikeTerms
    ''' does. Example "+1/2x" and "+1/3x": 1*3+1*2 over 2*3 gives "+5/6x". A zero sum returns "+0"
    ''' without letters.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Add(T1 As String, T2 As String) As String

        '足し算
        Dim Up1 As Integer : Dim Down1 As Integer
        Dim C1 As String = CoTrim(T1)
        C1 = CFract(C1)
        Dim Sl As Integer = C1.IndexOf("/")
        Up1 = CInt(C1.Substring(0, Sl))
        Down1 = CInt(C1.Substring(Sl + 1))

        Dim Up2 As Integer : Dim Down2 As Integer
        Dim C2 As String = CoTrim(T2)
        C2 = CFract(C2)
        Sl = C2.IndexOf("/")
        Up2 = CInt(C2.Substring(0, Sl))
        Down2 = CInt(C2.Substring(Sl + 1))

        Dim Up_Sum As Integer = Up1 * Down2 + Up2 * Down1
        Dim Down_Sum As Integer = Down1 * Down2

        Dim g As Integer = GCD(Up_Sum, Down_Sum)
        Up_Sum = Up_Sum \ g
        Down_Sum = Down_Sum \ g
        Dim Coefficient As String

        If Down_Sum = 1 Then
            Coefficient = Up_Sum.ToString
        Else
            Coefficient = Up_Sum.ToString & "/" & Down_Sum.ToString
        End If

        Dim Letter As String = VarTrim(T1)
        If Coefficient = "0" Then
            Add = "+0"
        Else
            Add = AddSign(Coefficient) & Letter
        End If

        Return Add

    End Function
    ''' <summary>
    ''' Multiplies numerators and denominators, reduces, concatenates both letter parts and lets
    ''' InOdr sort them, so equal letters repeat instead of gaining a power. Example "-2x" times
    ''' "+3x" gives "-6xx".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Mlt(T1 As String, T2 As String) As String
        ' Only the literal string "0" short-circuits; "+0" goes through the arithmetic.
        If (T1 = "0") Or (T2 = "0") Then Return "+0"
        '掛け算
        Dim Up1 As Integer : Dim Down1 As Integer
        Dim C1 As String = CoTrim(T1)
        Dim C2 As String = CoTrim(T2)
        C1 = CFract(C1)
        Dim Sl As Integer = C1.IndexOf("/")
        Up1 = CInt(C1.Substring(0, Sl))
        Down1 = CInt(C1.Substring(Sl + 1))

        Dim Up2 As Integer : Dim Down2 As Integer
        C2 = CFract(C2)
        Sl = C2.IndexOf("/")
        Up2 = CInt(C2.Substring(0, Sl))
        Down2 = CInt(C2.Substring(Sl + 1))

        Dim Up_Mult As Integer = Up1 * Up2
        Dim Down_Mult As Integer = Down1 * Down2

        Dim g As Integer = GCD(Up_Mult, Down_Mult)
        Up_Mult = Up_Mult \ g
        Down_Mult = Down_Mult \ g
        Dim Coefficient As String

        If Down_Mult = 1 Then
            Coefficient = Up_Mult.ToString
        Else
            Coefficient = Up_Mult.ToString & "/" & Down_Mult.ToString
        End If

        Dim L1 As String = VarTrim(T1)
        Dim L2 As String = VarTrim(T2)
        Dim Letter As String = L1 & L2

        Mlt = AddSign(Coefficient) & Letter
        Mlt = InOdr(Mlt)
        Return Mlt

    End Function
    ''' <summary>
    ''' Strips the sign, flips the fraction and restores the sign; an integer result omits "/1".
    ''' Example "-3/4" gives "-4/3", and "2" gives "+1/2".
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Function Inverse(N As String) As String
        '逆数
        Dim Up As Integer : Dim Down As Integer
        Dim Sign As String
        If N.StartsWith("-") Then
            Sign = "-"
            N = N.Substring(1)
        Else
            Sign = "+"
        End If
        N = CFract(N)
        Dim Sl As Integer = N.IndexOf("/")
        Up = CInt(N.Substring(0, Sl))
        Down = CInt(N.Substring(Sl + 1))

        Dim g As Integer = GCD(Down, Up)
        Down = Down \ g
        Up = Up \ g

        If Up = 1 Then
            Inverse = Down.ToString
        Else
            Inverse = Down.ToString & "/" & Up.ToString
        End If
        Inverse = Sign & Inverse
        Return Inverse
    End Function
    ''' <summary>
    ''' Powers are expanded first so each letter of T2 cancels one matching letter of T1; T2 letters
    ''' with no match do not appear in the result. Example "+6x²y" divided by "-3x" gives "-2xy".
    ''' </summary>
    Function Div(T1 As String, T2 As String) As String
        T1 = PowerBreak(T1) : T2 = PowerBreak(T2)
        Dim Up1 As Integer : Dim Down1 As Integer
        Dim C1 As String = CoTrim(T1)
        Dim C2 As String = CoTrim(T2)
        C1 = CFract(C1)
        Dim Sl As Integer = C1.IndexOf("/")
        Up1 = CInt(C1.Substring(0, Sl))
        Down1 = CInt(C1.Substring(Sl + 1))

        Dim Up2 As Integer : Dim Down2 As Integer
        C2 = CFract(C2)
        Sl = C2.IndexOf("/")
        Up2 = CInt(C2.Substring(0, Sl))
        Down2 = CInt(C2.Substring(Sl + 1))

        ' Moving the divisor's sign onto its denominator leaves Up2 positive, so the quotient's
        ' sign ends up in the numerator.
        If Up2 < 0 Then
            Up2 = -Up2
            Down2 = -Down2
        End If

        Dim Up_Div As Integer = Up1 * Down2
        Dim Down_Div As Integer = Down1 * Up2

        Dim g As Integer = GCD(Up_Div, Down_Div)
        Up_Div = Up_Div \ g
        Down_Div = Down_Div \ g
        Dim Coefficient As String

        If Down_Div = 1 Then
            Coefficient = Up_Div.ToString
        Else
            Coefficient = Up_Div.ToString & "/" & Down_Div.ToString
        End If

        Dim L1 As String = VarTrim(T1)
        Dim L2 As String = VarTrim(T2)
        For Each P As Char In L2
            If L1.Contains(P) Then
                Sl = L1.IndexOf(P)
                L1 = L1.Substring(0, Sl) & L1.Substring(Sl + 1)
            End If
        Next

        Div = AddSign(Coefficient) & L1
        Return Div
    End Function
    ''' <summary>
    ''' Works like Div, but T2 letters left uncancelled go to a denominator. The result is
    ''' "[numerator]/[denominator]" unless that denominator is 1 with no letters, and the sign is
    ''' written before the brackets. Example "+2x" divided by "+4xy" gives "[1]/[2y]".
    ''' </summary>
    Function Div2(T1 As String, T2 As String) As String
        T1 = PowerBreak(T1) : T2 = PowerBreak(T2)
        Dim Up1 As Integer : Dim Down1 As Integer
        Dim C1 As String = CoTrim(T1)
        Dim C2 As String = CoTrim(T2)
        C1 = CFract(C1)
        Dim Sl As Integer = C1.IndexOf("/")
        Up1 = CInt(C1.Substring(0, Sl))
        Down1 = CInt(C1.Substring(Sl + 1))

        Dim Up2 As Integer : Dim Down2 As Integer
        C2 = CFract(C2)
        Sl = C2.IndexOf("/")
        Up2 = CInt(C2.Substring(0, Sl))
        Down2 = CInt(C2.Substring(Sl + 1))

        If Up2 < 0 Then
            Up2 = -Up2
            Down2 = -Down2
        End If

        Dim Up_Div As Integer = Up1 * Down2
        Dim Down_Div As Integer = Down1 * Up2

        Dim g As Integer = GCD(Up_Div, Down_Div)
        Up_Div = Up_Div \ g
        Down_Div = Down_Div \ g

        Dim L1 As String = VarTrim(T1)
        Dim L2 As String = VarTrim(T2)
        For n As Integer = 0 To L2.Length - 1
            Dim P As String = L2.Substring(n, 1)
            If L1.Contains(P) Then
                Dim tmp As Integer = L1.IndexOf(P)
                L1 = L1.Substring(0, tmp) & L1.Substring(tmp + 1)
                ' Marking the cancelled letter with "@" instead of removing it keeps L2's length,
                ' so index n stays valid.
                L2 = L2.Substring(0, n) & "@" & L2.Substring(n + 1)
            End If
        Next
        L2 = L2.Replace("@", "")
        Dim Sign As String = ""
        If Up_Div < 0 Then
            Sign = "-"
            Up_Div = -Up_Div
        End If
        C1 = Up_Div.ToString : C2 = Down_Div.ToString
        If (C2 = "1") And (L2 = "") Then
            Div2 = Sign & Make("+" & C1 & L1)
        Else
            Div2 = Sign & "[" & Make("+" & C1 & L1) & "]/[" & Make("+" & C2 & L2) & "]"
        End If
        Return Div2
    End Function


    '代入&除算でそれに必要な変数を必要な数だけ登場させる
    'Transpose
    '移項

    '除算や代入の前後に必要な処理
    'IsVarInDeno,
    'RemoveBrackets,
    '代入までの前後にいるもの
    'InOdr,PowerBreak,SignAdd,GetTerms

    Function IsVarInDeno(monomialA As String, monomialB As String) As Boolean
        'monomialAの変数はmonomialBの分母にあるか
        monomialA = PowerBreak(monomialA)
        ' Cancels each letter of A once against B after expanding powers, and returns True when
        ' any letter of B is left over. Example A "x" and B "xy" give True; A "xy" and B "x" give
        ' False.
        monomialB = PowerBreak(monomialB)
        Dim letterA As String = VarTrim(monomialA)
        Dim letterB As String = VarTrim(monomialB)
        For Each P As Char In letterA
            If letterB.Contains(P) Then
                Dim i As Integer = letterB.IndexOf(P)
                Dim pre As String = letterB.Substring(0, i)
                Dim after As String = letterB.Substring(i + 1)
                letterB = pre & after
            End If
        Next
        If letterB = "" Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Characters in the letter part other than A to Z and a to z, such as brackets, are dropped.
    ''' Example "3yXx" gives "+3xyX".
    ''' </summary>
    Function InOdr(T As String) As String
        '係数の後に文字を小文字、大文字の順に並べる
        T = PowerBreak(T)
        Dim Coefficient As String = CoTrim(T)
        Dim Letter As String = VarTrim(T)
        Dim Lower As New List(Of String)
        Dim Upper As New List(Of String)
        For Each P As String In Letter
            If P Like "[a-z]" Then Lower.Add(P)
        Next
        For Each P As String In Letter
            If P Like "[A-Z]" Then Upper.Add(P)
        Next
        Lower.Sort()
        Upper.Sort()
        InOdr = Coefficient
        For Each P As String In Lower
            InOdr = InOdr & P
        Next
        For Each P As String In Upper
            InOdr = InOdr & P
        Next
        Return InOdr
    End Function
    ''' <summary>
    ''' After Restore, each adjacent pair ")(" is multiplied term by term into one bracket, then
    ''' each remaining bracket is multiplied by the signed monomial before it. Example "(x+1)(x+2)"
    ''' becomes "+1(+1xx+2x+1x+2)" and then "+1xx+2x+1x+2"; like terms are not combined.
    ''' </summary>
    Function RemoveBrackets(Fm As String) As String
        '１次式での展開しきる
        Fm = Restore(Fm)

        '展開
        Do Until Fm.IndexOf(")(") = -1
            Dim bc As Integer = Fm.IndexOf(")(")
            ' fo is the "(" opening the left bracket of the pair and bc2 the ")" closing the right
            ' one; nothing between them may be nested.
            Dim fo As Integer = Fm.LastIndexOf("(", bc)
            Dim bc2 As Integer = Fm.IndexOf(")", bc + 1)
            Dim Pre As String = Fm.Substring(0, fo)
            Dim s1 As String = Fm.Substring(bc2 + 1)
            Dim f2 As String = Fm.Substring(fo + 1, bc - fo - 1)
            Dim s2 As String = Fm.Substring(bc + 2, bc2 - bc - 2)
            Dim f2tp As String() = TakeToPiece(f2)
            Dim s2tp As String() = TakeToPiece(s2)
            Dim Mlt_List As New List(Of String)
            For Each m1 As String In f2tp
                For Each m2 As String In s2tp
                    Mlt_List.Add(Mlt(m1, m2))
                Next
            Next
            Dim Mlt_half As String = ""
            For Each P As String In Mlt_List
                Mlt_half = Mlt_half & P
            Next
            Fm = Pre & "(" & Mlt_half & ")" & s1
        Loop
        '分配法則による展開（基本的に公式として覚える）
        Do Until Fm.IndexOf("(") = -1
            Dim bc As Integer = Fm.IndexOf("(")
            Dim fo As Integer = Fm.IndexOf(")", bc)
            Dim i As Integer = bc - 1
            ' Walks back from the "(" to the sign that starts its multiplier; Restore guarantees
            ' one, for example "-1(" for "-(".
            Do Until Fm.Substring(i, 1) Like "[-+]"
                i -= 1
            Loop
            Dim Monomial As String = Fm.Substring(i, bc - i)
            Dim phr2 As String = Fm.Substring(bc + 1, fo - bc - 1)
            Dim phr2tp As String() = TakeToPiece(phr2)
            Dim Mlt_AdStr As String = ""
            For Each P As String In phr2tp
                Mlt_AdStr = Mlt_AdStr & Mlt(Monomial, P)
            Next
            Dim phr1 As String
            If i = 0 Then
                phr1 = ""
            Else
                phr1 = Fm.Substring(0, i)
            End If
            Dim phr3 As String = Fm.Substring(fo + 1)
            Fm = phr1 & Mlt_AdStr & phr3
        Loop
        Return Fm
    End Function
    ''' <summary>
    ''' Rewrites ² and ³ as repeated factors, "3x²" to "3xx". Alp is indexed by exponent, so entries
    ''' 0 and 1 are unused. A bracketed base starts at the last "(" before the power sign.
    ''' </summary>
    Function PowerBreak(Fm As String) As String
        Dim Alp As String() = {"", "", "²", "³"}
        For i As Integer = 2 To 3
            Do Until Fm.IndexOf(Alp(i)) = -1
                Dim au As Integer = Fm.IndexOf(Alp(i))
                Dim Monomial As String
                Dim KakkoBigin As Integer
                ' Example "(x+1)²" becomes "(x+1)(x+1)", which RemoveBrackets multiplies out; any
                ' other base is the single character before the power sign.
                If Fm.Substring(au - 1, 1) = ")" Then
                    KakkoBigin = Fm.LastIndexOf("(", au - 1)
                    Monomial = Fm.Substring(KakkoBigin, au - KakkoBigin)
                Else
                    Monomial = Fm.Substring(au - 1, 1)
                End If
                Dim Re As String = ""
                For g As Integer = 1 To i
                    Re = Re & Monomial
                Next
                ' Replace rewrites every occurrence of this base with this power at once; the loop
                ' repeats for other bases until the sign is gone.
                Fm = Fm.Replace(Monomial & Alp(i), Re)
            Loop
        Next
        Return Fm
    End Function
    ''' <summary>
    ''' Splits before every sign, ignoring brackets and "=", so callers remove brackets first.
    ''' Example "-2x+4x" gives "-2x" and "+4x".
    ''' </summary>
    Function GetTerms(Fm As String) As String()
        Fm = Fm.Replace("+", ",+")
        Fm = Fm.Replace("-", ",-")
        If Fm.StartsWith(",") Then
            Fm = Fm.Substring(1)
        End If
        GetTerms = Fm.Split(",")
        Return GetTerms
    End Function
    ''' <summary>
    ''' Works like AddSign: "[!-+]" matches any first character other than "-" and "+", and that
    ''' character then gets a "+".
    ''' </summary>
    Function SignAdd(N As String) As String
        If N.Substring(0, 1) Like "[!-+]" Then
            N = "+" & N
        End If
        Return N
    End Function
End Module
