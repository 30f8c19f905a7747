''' <summary>
''' Declares a public class that has no members in this declaration.
''' </summary>
Public Class FormConfirm
End Class
