''' <summary>
''' Asks the user to confirm with Yes or No. Load fixes the border, hides the control box and gives
''' each button a DialogResult, so a caller using ShowDialog receives Yes or No. Yes closes the
''' dialog and shows FormChoice if it is hidden; No only closes.
''' </summary>
Public Class FormTryOrNot
    '-------------------------------------------------------------
    Private Sub FormTryOrNot_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.Text = "確認"
        Me.Size = New Size(195, 120)
        BtnYes.DialogResult = Windows.Forms.DialogResult.Yes
        BtnNo.DialogResult = Windows.Forms.DialogResult.No


    End Sub

    '-------------------------------------------------------------
    Private Sub BtnYes_Click(sender As Object, e As EventArgs) Handles BtnYes.Click
        '←やる

        Me.Close()
        With FormChoice
            If .Visible = False Then .Show()
        End With


    End Sub

    '-------------------------------------------------------------
    Private Sub BtnNo_Click(sender As Object, e As EventArgs) Handles BtnNo.Click
        'やらない
        Me.Close()

    End Sub
End Class
