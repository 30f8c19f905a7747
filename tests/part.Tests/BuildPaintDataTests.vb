''' <summary>
''' The records that FormMain's and FormQuestionList's painters read: text@font tag@colour@x@y.
''' </summary>
Public Class BuildPaintDataTests
    Private Shared Function Records(Lines As List(Of String), Optional Width As Integer = 300) As List(Of String()())
        Dim Data As List(Of String) = New BuildPaintData(Lines, New PictureBox With {.Width = Width}).Result
        Return Data.Select(Function(E) E.Split("#"c).Select(Function(R) R.Split("@"c)).ToArray).ToList
    End Function

    <Fact>
    Public Sub RowsPitchColourAndFontTags()
        Dim Data = Records(New List(Of String) From {"  2x", "     ó答　x", "①a" & vbCrLf & "b" & vbCr & "c" & vbLf & "d"})
        Assert.Equal(3, Data.Count)
        ' One record per character; spaces advance by 10 and each pitch adds to x.
        Assert.Equal({" ", " ", "2", "x"}, Data(0).Select(Function(R) R(0)))
        Assert.Equal({"0", "10", "20"}, Data(0).Take(3).Select(Function(R) R(3)))
        Assert.True(CSng(Data(0)(3)(3)) > 20)
        Assert.All(Data(0), Sub(R) Assert.Equal({"MyF", "ð", "0"}, {R(1), R(2), R(4)}))
        ' The colour marker is not drawn and takes no width; the answer starts at 50.
        Assert.Equal(8, Data(1).Length)
        Assert.Equal({"答", "50", "22"}, {Data(1)(5)(0), Data(1)(5)(3), Data(1)(5)(4)})
        Assert.NotEqual("MyF", Data(1)(5)(1))
        Assert.All(Data(1).Skip(5), Sub(R) Assert.Equal("ó", R(2)))
        ' vbCrLf, vbCr and vbLf each start a row at x 0.
        Assert.Equal({"44", "44", "66", "88", "110"}, Data(2).Select(Function(R) R(4)))
        Assert.Equal({"①", "a", "b", "c", "d"}, Data(2).Select(Function(R) R(0)))
        Assert.Equal("0", Data(2)(2)(3))
    End Sub

    <Fact>
    Public Sub LongRowsGoOnInTheNextRowInsideTheBox()
        Dim Data = Records(New List(Of String) From {New String("あ"c, 40), "x"})
        Dim Rows = Data(0).GroupBy(Function(R) R(4)).ToList
        Assert.True(Rows.Count >= 3)
        ' The box is 300 wide: 20 for the scroll bar and 10 at each side leave 260.
        Assert.All(Data(0), Sub(R) Assert.True(CSng(R(3)) < 260 - 10))
        Assert.All(Rows, Sub(R) Assert.Equal("0", R.First()(3)))
        Assert.Equal(CStr(22 * Rows.Count), Data(1)(0)(4))
    End Sub

    <Fact>
    Public Sub FractionsAreDrawnWithABarAndTheirRowsGetMoreRoom()
        Dim Data = Records(New List(Of String) From {"  [2x+5]/3×12", "=4", "a", "[x]/[2y]"})
        Dim Fraction = Data(0)
        Assert.DoesNotContain(Fraction, Function(R) R(0) = "[" Or R(0) = "]" Or R(0) = "/")
        Dim Bars = Fraction.Where(Function(R) R(0) = "¥").ToList
        Dim Up = Fraction.Where(Function(R) R(4) = "-11").ToList
        Dim Down = Fraction.Where(Function(R) R(4) = "11").ToList
        Assert.Equal("2x+5", String.Concat(Up.Select(Function(R) R(0))))
        Assert.Equal("3", Down.Single()(0))
        Assert.All(Bars, Sub(R) Assert.Equal("0", R(4)))
        Dim BarLeft As Single = CSng(Bars.First()(3)), BarRight As Single = CSng(Fraction.First(Function(R) R(0) = "×")(3))
        Assert.Equal(20, BarLeft)
        ' The numerator spans the bar; the denominator sits at its middle.
        Assert.True(CSng(Up.First()(3)) >= BarLeft And CSng(Up.Last()(3)) < BarRight)
        Assert.InRange(CSng(Down(0)(3)) - BarLeft, (BarRight - BarLeft) / 2 - 8, (BarRight - BarLeft) / 2)
        ' The row after a fraction and a later fraction row each start LFH (11) lower.
        Assert.Equal("33", Data(1)(0)(4))
        Assert.Equal("55", Data(2)(0)(4))
        Assert.Equal("88", Data(3).First(Function(R) R(0) = "¥")(4))
        Assert.Equal("x", Data(3).Single(Function(R) R(4) = "77")(0))
        Assert.Equal("2y", String.Concat(Data(3).Where(Function(R) R(4) = "99").Select(Function(R) R(0))))
    End Sub
End Class
