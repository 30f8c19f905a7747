Imports System.Reflection

''' <summary>
''' The start: stage selection first, then the main window, and back.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartsOnStageSelectionWithTheSavedChoiceChecked()
        RunUi(Sub()
                  ' The saved choice is set before the form exists, so its loading reads these
                  ' values.
                  My.Settings.Stage = 7
                  My.Settings.QCount = 10
                  Dim App As New My.MyApplication
                  Dim Member = Function(Name As String) GetType(My.MyApplication).GetMember(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)(0)
                  ' OnCreateMainForm is protected and is invoked through reflection without
                  ' running the application; Member takes the first member with that name.
                  CType(Member("OnCreateMainForm"), MethodInfo).Invoke(App, Nothing)
                  Assert.Same(My.Forms.FormChoice, CType(Member("MainForm"), PropertyInfo).GetValue(App))
                  ' The program ends when FormChoice closes, not when FormMain does.
                  Assert.Equal(ApplicationServices.ShutdownMode.AfterMainFormCloses, CType(Member("ShutdownStyle"), PropertyInfo).GetValue(App))
                  Assert.True(App.SaveMySettingsOnExit)
                  ' The form is shown first so that it has loaded before the radio buttons are
                  ' checked.
                  My.Forms.FormChoice.Show()
                  Assert.True(My.Forms.FormChoice.RBStage7.Checked)
                  Assert.True(My.Forms.FormChoice.RBQCount10.Checked)
              End Sub)
    End Sub

    <Fact>
    Public Sub OKOpensTheMainWindowAndTheChoiceIsCheckedAtTheNextStart()
        RunUi(Sub()
                  Dim Main As FormMain = StartDrill(4)
                  Assert.True(Main.Visible)
                  Assert.False(My.Forms.FormChoice.Visible)
                  ' StartDrill always checks RBQCount3, so three questions are made.
                  Assert.Equal(3, My.Forms.FormChoice.Question.Count)
                  Assert.Equal(4, Field(Of Integer)(Main, "Stage"))
                  Assert.All(Main.MenuStrip1.Items.Cast(Of ToolStripItem), Sub(M) Assert.True(M.Visible))
                  ' The captions fit their buttons: Meiryo's stand-in keeps the designed metrics.
                  For Each B As Button In {Main.BtnStart, Main.BtnNext, Main.BtnJudge, Main.BtnThrough}
                      ' Each caption is non-empty and no wider than its button.
                      Assert.InRange(TextRenderer.MeasureText(B.Text, B.Font).Width, 1, B.ClientSize.Width)
                  Next
                  My.Settings.Save()
                  ' Saving and reloading makes the next check read what was stored.
                  My.Settings.Reload()
                  ' Setting the default instance to Nothing makes the next access create a fresh
                  ' FormChoice, as at a new start.
                  My.Forms.FormChoice = Nothing
                  My.Forms.FormChoice.Show()
                  Assert.True(My.Forms.FormChoice.RBStage4.Checked)
                  Assert.True(My.Forms.FormChoice.RBQCount3.Checked)
              End Sub)
    End Sub

    <Fact>
    Public Sub FileMenuReturnsToStageSelectionAndClosingItEndsTheProgram()
        RunUi(Sub()
                  ' Both File items are run through the same checks.
                  Dim Items As Func(Of FormMain, ToolStripMenuItem)() = {Function(M) M.TSMIステージ選択, Function(M) M.TSMI閉じる}
                  For Each Item In Items
                      Dim Main As FormMain = StartDrill(1)
                      Item(Main).PerformClick()
                      ' Pumping lets the closing messages run before IsDisposed is read.
                      Pump()
                      Assert.True(Main.IsDisposed)
                      Assert.True(My.Forms.FormChoice.Visible)
                  Next
                  Dim Last As FormMain = StartDrill(1)
                  Dim Choice As FormChoice = My.Forms.FormChoice
                  ' Closing the selection window also disposes the open main window, as the end of
                  ' the program would.
                  Choice.Close()
                  Assert.True(Last.IsDisposed)
                  Assert.True(Choice.IsDisposed)
              End Sub)
    End Sub
End Class
