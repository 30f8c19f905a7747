' Generates simplified algebra expression strings in one variable (a, x or y) and provides the
' sign-handling text helpers they rely on. The constructor fills the public Question list only for
' Stage 1, through GetQues1; the other GetQuesN routines append to the same list when called. Each
' routine loops on random integer coefficients until its range conditions hold, builds the text
' with SignAdd and tidies it with Make. Restore and Make work in opposite directions: Restore
' writes out implied 1 coefficients and plus signs, and Make strips them again.
Imports System.Text.RegularExpressions

Public Class CreateQuestion000
    Public Question As New List(Of String)
    Sub New(Stage As Integer, QCount As Integer)
        ' Any Stage other than 1 leaves Question empty.
        Select Case Stage
            Case 1
                GetQues1(QCount)
        End Select
    End Sub
    Public Function ResultQuestion() As List(Of String)
        Return Question
    End Function
    Private Sub GetQues1(QCount As Integer) '　の問題を作成
        Dim n1, n2, y As Integer '適当なここの値をセット
        Dim s() As String = {"a", "x", "y"} '問題用の文字をセット
        Dim r As New Random
        Dim tz, fc, sc As Integer '変数セット
        Dim y1, s1 As String
        ' Only 5, 10 and 20 are handled, each split so the three counts add up to QCount (2+2+1,
        ' 4+3+3, 8+6+6). Any other value leaves all three at 0 and adds nothing.
        Select Case QCount '作成問題数に応じて，それぞれカルテゴリー別の問題数(fc,sc,tc)を決める
            Case 5
                fc = 2 '負の加算
                sc = 2 '負の減算
                tz = 1 '正負の追加，減少
            Case 10
                fc = 4
                sc = 3
                tz = 3
            Case 20
                fc = 8
                sc = 6
                tz = 6
        End Select
        For i = 0 To fc - 1 '負の加算の問題をカルテゴリー別の問題数(fc)だけ作成
            n1 = 10
            n2 = 10
            ' Starting both at 10 forces at least one draw. A pair is kept when both are nonzero,
            ' their sum stays within -9..9, and the terms cannot cancel. Example: n1 = 3, n2 = -5
            ' gives 3x-5x.
            Do Until (Math.Abs(n1 + n2) < 10) And (n1 <> 0) And (n2 <> 0) And (Math.Abs(n1) <> Math.Abs(n2))
                n1 = r.Next(-9, 10) '正負の+-9をセット
                n2 = r.Next(-9, 10)
            Loop
            y = r.Next(0, 3) '　の文字（a,x,y）をセット
            s1 = s(y) 'セットされた乱数値から文字を決定
            y1 = Make(n1 & s1 & SignAdd(n2) & s1) 'セットされた文字列を問題文用に整形
            Question.Add(y1) '問題集に作成問題をセット
        Next
        For i = 0 To sc - 1 '負の減算の問題をカルテゴリー別の問題数(sc)だけ作成
            n1 = 10
            n2 = 0
            ' n2 is the positive size of the subtracted term, written as +(-n2). Next(-10, 10) can
            ' give -10, but then |n1 - n2| is at least 11, so the loop never keeps it. Example: n1
            ' = -3, n2 = 4 gives -3x+(-4x), value -7x.
            Do Until (Math.Abs(n1 - n2) < 10) And (n1 <> 0) And (Math.Abs(n1) <> n2)
                n1 = r.Next(-10, 10) '正負の+-9をセット
                n2 = r.Next(1, 10) '正の１から９をセット
            Loop
            y = r.Next(0, 3) '　の文字（a,x,y）をセット
            s1 = s(y) 'セットされた乱数値から文字を決定
            y1 = Make(n1 & s1 & "+(-" & n2 & s1 & ")") 'セットされた文字列を問題文用に整形
            Question.Add(y1) '問題集に作成問題をセット
        Next
        For i = 0 To tz - 1
            n1 = 10
            n2 = 0
            ' Here the bracket is subtracted, so the value is n1 + n2 and it is that sum which
            ' must stay below 10. Example: n1 = 5, n2 = 3 gives 5a-(-3a), value 8a.
            Do Until (Math.Abs(n1 + n2) < 10) And (n1 <> 0) And (Math.Abs(n1) <> n2)
                n1 = r.Next(-9, 10)
                n2 = r.Next(1, 10)
            Loop
            y = r.Next(0, 3)
            s1 = s(y)
            y1 = Make(n1 & s1 & "-(-" & n2 & s1 & ")")
            Question.Add(y1)
        Next
    End Sub
    Private Sub GetQues2(QCount As Integer) 'の問題を作成
        Dim n1, n2, n3, n4 As Integer
        Dim s() As String = {"a", "x", "y"} '問題用の文字列をセット
        Dim r As New Random
        Dim y As Integer
        Dim s1, S2 As String
        For i = 0 To QCount - 1
            n1 = 10
            n2 = 10
            n3 = 10
            n4 = 10
            ' All four coefficients must be nonzero, and each like pair's sum nonzero and under 10
            ' in magnitude, giving text such as 4x-2-7x+5.
            Do Until (n1 <> 0) And (n2 <> 0) And (n3 <> 0) And (n4 <> 0) And (Math.Abs(n1 + n3) < 10) And (Math.Abs(n2 + n4) < 10) And (Math.Abs(n1 + n3) <> 0) And (Math.Abs(n2 + n4) <> 0)
                n1 = r.Next(-9, 10)
                n2 = r.Next(-9, 10)
                n3 = r.Next(-9, 10)
                n4 = r.Next(-9, 10)
            Loop
            y = r.Next(0, 3)
            s1 = s(y)
            S2 = Make(n1 & s1 & SignAdd(n2) & SignAdd(n3) & s1 & SignAdd(n4))
            Question.Add(S2)
        Next
    End Sub
    Private Sub GetQues3(QCount As Integer) '()+()の問題を作成
        Dim n1, n2, n3, n4 As Integer
        Dim s() As String = {"a", "x", "y"} '問題用の文字列をセット
        Dim t() As String = {"+", "-"}
        Dim r As New Random
        Dim y As Integer
        Dim s1, s5, s6 As String
        For i = 0 To QCount - 1
            n1 = 10
            n2 = 10
            n3 = 10
            n4 = 10
            Do Until (n1 <> 0) And (n2 <> 0) And (n3 <> 0) And (n4 <> 0) And (Math.Abs(n1 + n3) < 10) And (Math.Abs(n2 + n4) < 10) And (Math.Abs(n1 + n3) <> 0) And (Math.Abs(n2 + n4) <> 0)
                n1 = r.Next(-9, 10)
                n2 = r.Next(-9, 10)
                n3 = r.Next(-9, 10)
                n4 = r.Next(-9, 10)
            Loop
            y = r.Next(0, 3)
            s1 = s(y)
            ' The bracket operator is + or - with equal odds, while the coefficient bounds are
            ' checked on sums in both cases.
            y = r.Next(0, 2)
            s5 = t(y)
            s6 = Make("(" & n1 & s1 & SignAdd(n2) & ")" & s5 & "(" & n3 & s1 & SignAdd(n4) & ")")
            Question.Add(s6)
        Next
    End Sub
    Private Sub GetQues4(QCount As Integer) '多項式の乗の問題を作成
        Dim n1, n2, y As Integer
        Dim s() As String = {"a", "x", "y"} '問題用の文字列をセット
        Dim r As New Random
        Dim q1, q2, a1 As String
        For i = 0 To QCount - 1 '多項式の乗の問題をそれぞれ問題数(QCount)だけ作成
            n1 = 10
            n2 = 10
            ' Both factors must be nonzero with a product under 30 in magnitude. Each pair yields
            ' two forms, number times monomial (q1) and monomial times number (q2), with negatives
            ' bracketed.
            Do Until (Math.Abs(n1 * n2) < 30) And (n1 <> 0) And (n2 <> 0)
                n1 = r.Next(-9, 10) '文字前の数字をセット
                n2 = r.Next(-9, 10)
            Loop
            y = r.Next(0, 3) '　の文字（a,x,y）をセット
            a1 = s(y)
            If n1 > 0 And n2 > 0 Then
                q1 = Make(n1 & "×" & n2 & a1)
                q2 = Make(n1 & a1 & "×" & n2)
            ElseIf n1 > 0 And n2 < 0 Then
                q1 = Make(n1 & "×(" & n2 & a1 & ")")
                q2 = Make(n1 & a1 & "×(" & n2 & ")")
            ElseIf n1 < 0 And n2 > 0 Then
                q1 = Make("(" & n1 & ")×" & n2 & a1)
                q2 = Make("(" & n1 & a1 & ")×" & n2)
            Else
                q1 = Make("(" & n1 & ")×(" & n2 & a1 & ")")
                q2 = Make("(" & n1 & a1 & ")×(" & n2 & ")")
            End If
            Question.Add(q1) '問題集に作成問題をセット
            Question.Add(q2) '問題集に作成問題をセット
        Next
        ' The For bound is evaluated once, so half of the list's count at entry is removed from
        ' random positions, including entries added earlier. Example: QCount = 5 puts 10 strings
        ' in and removes 5.
        For i = 0 To Question.Count \ 2 - 1
            y = r.Next(0, Question.Count)
            Question.RemoveAt(y)
        Next
    End Sub
    ''' <summary>
    ''' Prefixes '+' when the first character is not a sign: '5' gives '+5', while '-3' stays as is.
    ''' An empty string makes Substring(0, 1) throw.
    ''' </summary>
    Public Function SignAdd(N As String) As String
        If Regex.IsMatch(N.Substring(0, 1), "[^-+]") Then
            SignAdd = "+" & N
        Else
            SignAdd = N
        End If
        Return SignAdd
    End Function
    ''' <summary>
    ''' Rewrites Fm in place through ByRef. Pass one puts '1' before any letter or '(' that starts
    ''' the string or follows a sign, '(' or '='. Pass two puts '+' before any digit that starts the
    ''' string or follows '(' or '='. After an insert, n moves by 2 to step past both the new
    ''' character and the one just examined.
    ''' </summary>
    Public Sub Restore(ByRef Fm As String)
        Dim n As Integer = 0
        Do While n < Fm.Length
            Dim S1 As String = Fm.Substring(n, 1)
            If Regex.IsMatch(S1, "[a-z(]") Then
                If n = 0 Then
                    Fm = "1" & Fm
                    n = n + 2
                Else
                    If Regex.IsMatch(Fm.Substring(n - 1, 1), "[-+(=]") Then
                        Dim S2 As String = Fm.Substring(0, n)
                        Dim S3 As String = Fm.Substring(n)
                        Fm = S2 & "1" & S3
                        n = n + 2
                    Else
                        n = n + 1
                    End If
                End If
            Else
                n = n + 1
            End If
        Loop
        ' Example: x-(y) becomes 1x-1(1y) after pass one and +1x-1(+1y) after pass two; Make turns
        ' that back into x-(y).
        n = 0
        Do While n < Fm.Length
            Dim S1 As String = Fm.Substring(n, 1)
            If Regex.IsMatch(S1, "[0-9]") Then
                If n = 0 Then
                    Fm = "+" & Fm
                    n = n + 2
                Else
                    If Regex.IsMatch(Fm.Substring(n - 1, 1), "[(=]") Then
                        Dim S2 As String = Fm.Substring(0, n)
                        Dim S3 As String = Fm.Substring(n)
                        Fm = S2 & "+" & S3
                        n = n + 2
                    Else
                        n = n + 1
                    End If
                End If
            Else
                n = n + 1
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Undoes Restore's padding. It drops a 1 between a sign or '(' and a variable or '(', the
    ''' leading '+', a '+' after '=' or '(', and a leading 1 before a variable; finally 'xx' becomes
    ''' 'x²'. Only a, x and y are treated as variables, and the squaring rule covers x alone.
    ''' </summary>
    Public Function Make(Fm As String) As String
        Dim S As String() = {"a", "x", "y"}
        Make = ""
        For Each Str As String In S
            Fm = Fm.Replace("+1" & Str, "+" & Str)
            Fm = Fm.Replace("-1" & Str, "-" & Str)
        Next
        Fm = Fm.Replace("-1(", "-(")
        Fm = Fm.Replace("+1(", "+(")
        If Fm.StartsWith("+") Then
            Fm = Fm.Substring(1)
        End If
        Fm = Fm.Replace("=+", "=")
        Fm = Fm.Replace("(+", "(")
        For Each Str As String In S
            If Fm.StartsWith("1" & Str) Then
                Fm = Fm.Substring(1)
            End If
        Next
        For Each Str As String In S
            Fm = Fm.Replace("(1" & Str, "(" & Str)
        Next
        Fm = Fm.Replace("xx", "x²")
        Make = Fm
        Return Make
    End Function
End Class
