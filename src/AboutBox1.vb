''' <summary>
''' The version box: the program's title, version and copyright from My.Application.Info.
''' </summary>
Public Class AboutBox1
    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & " のバージョン情報"
        LblTitle.Text = My.Application.Info.Title
        LblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
        LblCopyright.Text = My.Application.Info.Copyright
    End Sub
End Class
