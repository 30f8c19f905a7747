Imports System.Data

''' <summary>
''' The Help and Results menus of FormMain.
''' </summary>
Public Class MenuTests
    ''' <summary>
    ''' The About box is modal, so its reply is armed through WhenShown before the menu click, which
    ''' only returns once the box is closed.
    ''' </summary>
    <Fact>
    Public Sub VersionBoxShowsTitleAndVersionAndOKCloses()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(1)
                  Dim Shown As String() = Nothing
                  WhenShown(Of AboutBox1)(Sub(F)
                                              Shown = {F.LblTitle.Text, F.LblVersion.Text, F.LblCopyright.Text}
                                              F.BtnOK.PerformClick()
                                          End Sub)
                  Main.TSMIバージョン情報.PerformClick()
                  Assert.Equal({"１次式の計算指南", "バージョン 1.0.0.0"}, Shown.Take(2))
                  Assert.StartsWith("Copyright", Shown(2))
                  Assert.True(Main.Visible)
                  ' After OK the box is closed and the main window stays open.
                  Assert.Empty(Application.OpenForms.OfType(Of AboutBox1))
              End Sub)
    End Sub

    <Fact>
    Public Sub ResultsChartABarPerSavedStageInPercent()
        ' Each saved line is stage, question count and correct count; the expected scores show
        ' truncation (1: 7 of 9 is 77.8, so 77) and a zero count giving 0 without failing.
        File.WriteAllLines(ResultFile, {"1,9,7", "2,0,0", "4,3,1", "9,10,6"})
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(1)
                  Assert.True(Main.TSMI今までの成績.Enabled)
                  Main.TSMI今までの成績.PerformClick()
                  Dim Result As FormResult = My.Forms.FormResult
                  Assert.True(Result.Visible)
                  Dim Table As DataTable = Result.Chart1.DataSource
                  ' One bar per saved line, in file order, so stage 3 has no bar; long examples
                  ' end with "…".
                  Assert.Equal({" 1　文字をふくむ項の加減　2x+3x", " 2　文字をふくむ項と数の項の加減　2x+1+…", " 4　文字をふくむ項と数の乗法　-3x×5", " 9　分母が数の１次式と数の乗法　[2x+1]/…"},
                               Table.Rows.Cast(Of DataRow).Select(Function(R) R("学習内容")))
                  Assert.Equal({77, 0, 33, 60}, Table.Rows.Cast(Of DataRow).Select(Function(R) CInt(R("得点"))))
                  ' FormResult writes "問題数…正答数…" at the end of each bar once the chart is drawn.
                  Using Picture As New Bitmap(Result.Chart1.Width, Result.Chart1.Height)
                      ' The chart is rendered before the axis positions are read, so the labels
                      ' and the layout both exist.
                      Result.Chart1.DrawToBitmap(Picture, New Rectangle(Point.Empty, Picture.Size))
                      Dim Area = Result.Chart1.ChartAreas(0)
                      ' The bars lie along the X axis, so AxisY gives the horizontal pixel: 12
                      ' pixels past the end of the 77% bar, on the row of the stage-1 bar.
                      Dim X As Integer = Area.AxisY.ValueToPixelPosition(77) + 12, Y As Integer = Area.AxisX.ValueToPixelPosition(1)
                      ' A dark pixel within the 40 pixels after that point shows the label was
                      ' drawn there.
                      Assert.Contains(Enumerable.Range(X, 40), Function(I) Picture.GetPixel(I, Y).R < 128)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub ClearingResultsAsksThenDeletesTheFileAndGreysTheMenusAtTheNextStartToo()
        ' A single saved line is enough to enable both result menus at start.
        File.WriteAllLines(ResultFile, {"1,3,3"})
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(1)
                  ' いいえ only cancels the clearing.
                  WhenShown(Of FormConfirm)(Sub(F) F.BtnNo.PerformClick())
                  Main.TSMI成績のクリア.PerformClick()
                  ' The file, the window and the menu all survive the refusal; And evaluates every
                  ' operand.
                  Assert.True(File.Exists(ResultFile) And Main.Visible And Main.TSMI成績のクリア.Enabled)
                  WhenShown(Of FormConfirm)(Sub(F) F.BtnYes.PerformClick())
                  Main.TSMI成績のクリア.PerformClick()
                  Assert.False(File.Exists(ResultFile))
                  ' Both menus are greyed at once, without restarting.
                  Assert.False(Main.TSMI今までの成績.Enabled Or Main.TSMI成績のクリア.Enabled)
                  Main.TSMIステージ選択.PerformClick()
                  ' StartDrill returns the default FormMain, which is a new instance after the
                  ' last one was closed, so this checks the state that is read at start.
                  Main = StartDrill(1)
                  Assert.False(Main.TSMI今までの成績.Enabled Or Main.TSMI成績のクリア.Enabled)
              End Sub)
    End Sub
End Class
