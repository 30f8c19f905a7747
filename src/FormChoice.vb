''' <summary>
''' Lets the user pick a stage and a question count with radio buttons, whose names end in the
''' number they stand for. Load restores both values from My.Settings and checks the matching
''' buttons. OK reads the checked buttons back, saves them, builds Question through CreateQuestion,
''' then shows FormMain and hides this form. Closing ends any process whose main window is titled
''' "SoftwareKeyboard" and closes FormMain.
''' </summary>
Public Class FormChoice
    Public Stage As Integer
    Public QCount As Integer
    Public Question As New List(Of String) 'What we want and From CrateQuestion.vb'
    Private Sub FormChoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Stage = My.Settings.Stage
        QCount = My.Settings.QCount

        '定数の設定'
        Dim Interval As Integer = 15

        'ラベルとグループボックスの大きさと関係'
        LblPrompt.Size = New Size(430, 72)
        GBxStage.Location = New Point(Interval, 96)
        GBxStage.Size = New Size(427, 310)
        GBxQCount.Location = New Point(Interval, 424)
        GBxQCount.Size = New Size(269, 55)

        'ボタンの設定'
        BtnOK.Size = New System.Drawing.Size(75, 30)
        ' Right-aligns the button with GBxStage and bottom-aligns it with GBxQCount: X = 15+427-75
        ' = 367, Y = 424+55-30 = 449.
        BtnOK.Location = New Point(GBxStage.Location.X + GBxStage.Width - BtnOK.Width,
                                   GBxQCount.Location.Y + GBxQCount.Height - BtnOK.Height)
        BtnOK.Select()

        'フォームの設定'
        Me.ClientSize = New Size(Interval + GBxStage.Width + Interval,
                                 GBxQCount.Location.Y + GBxQCount.Height + Interval)
        ' Every control in the group must be a RadioButton whose name ends in a number, or the
        ' cast or CInt throws.
        For Each objCon As Object In GBxStage.Controls
            Dim RB As RadioButton = objCon
            If CInt(RB.Name.Replace("RBStage", "")) = Stage Then RB.Checked = True
        Next
        For Each objCon As Object In GBxQCount.Controls
            Dim RB As RadioButton = objCon
            If CInt(RB.Name.Replace("RBQCount", "")) = QCount Then RB.Checked = True
        Next
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        ' If no button is checked, Stage keeps the value loaded from settings.
        For Each objCon As Object In GBxStage.Controls
            Dim RB As RadioButton = objCon
            If RB.Checked Then Stage = CInt(RB.Name.Replace("RBStage", ""))
        Next
        For Each objCon As Object In GBxQCount.Controls
            Dim RB As RadioButton = objCon
            If RB.Checked Then QCount = CInt(RB.Name.Replace("RBQCount", ""))
        Next

        My.Settings.Stage = Stage
        My.Settings.QCount = QCount

        Dim ClsCrQ As New CreateQuestion(Stage, QCount)
        Question = ClsCrQ.ResultQues()

        FormMain.Show()
        Me.Hide()
    End Sub

    Private Sub FormChoice_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Dim Skb As System.Diagnostics.Process = Nothing
        For Each P As System.Diagnostics.Process In Diagnostics.Process.GetProcesses()
            If P.MainWindowTitle = "SoftwareKeyboard" Then
                Skb = P
                Exit For
            End If
        Next
        ' CloseMainWindow returns False when the close request can't be sent, so Kill is the
        ' fallback.
        If Skb IsNot Nothing AndAlso Not Skb.CloseMainWindow() Then
            Skb.Kill()
        End If
        FormMain.Close()
    End Sub
End Class
