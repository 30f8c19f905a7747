' Stand-in, not part of the program: the software keyboard is a separate program that can't be
' had. FormMain starts Parts\SKLinearExpre.exe with "X,Y", its own lower-left corner; this opens
' a plain window titled "SoftwareKeyboard" with its top-left corner there, which is the title
' FormChoice looks for to close it.
Module SoftwareKeyboard
    Sub Main(Args As String())
        Dim Board As New Form With {.Text = "SoftwareKeyboard", .StartPosition = FormStartPosition.Manual,
                                    .FormBorderStyle = FormBorderStyle.FixedToolWindow, .ClientSize = New Size(400, 120)}
        If Args.Length > 0 Then
            Dim XY() As String = Args(0).Split(","c)
            Board.Location = New Point(CInt(XY(0)), CInt(XY(1)))
        End If
        Application.Run(Board)
    End Sub
End Module
