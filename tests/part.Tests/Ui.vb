Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms in tests: each body on a new STA thread, so the forms' default
''' instances are new, and reads what the forms keep private.
''' </summary>
Module Ui
    Public ReadOnly ResultFile As String = Path.Combine(Application.StartupPath, "Parts", "result.txt")

    Sub RunUi(Body As Action)
        Dim Failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim T As New Thread(Sub()
                                Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException, True)
                                Try
                                    Body()
                                Catch ex As Exception
                                    Failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                Finally
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                        F.Dispose()
                                    Next
                                End Try
                            End Sub)
        T.SetApartmentState(ApartmentState.STA)
        T.Start()
        T.Join()
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    ''' <summary>
    ''' Picks the stage and count on FormChoice, presses OK and lets FormMain be shown with the
    ''' given questions in place of the random ones.
    ''' </summary>
    Function StartDrill(Stage As Integer, ParamArray Questions() As String) As FormMain
        Dim Choice As FormChoice = My.Forms.FormChoice
        Choice.Show()
        CType(Choice.GBxStage.Controls("RBStage" & Stage), RadioButton).Checked = True
        Choice.RBQCount3.Checked = True
        Choice.BtnOK.PerformClick()
        If Questions.Length > 0 Then
            Choice.Question.Clear()
            Choice.Question.AddRange(Questions)
        End If
        Pump()
        Return My.Forms.FormMain
    End Function

    Sub Pump()
        For I As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Answers the next dialog of type T from inside its modal loop.
    ''' </summary>
    Sub WhenShown(Of T As Form)(Answer As Action(Of T))
        Dim Tick As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Tick.Tick, Sub()
                                  Dim F As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(D) D.Visible)
                                  If F IsNot Nothing Then
                                      Tick.Dispose()
                                      Answer(F)
                                  End If
                              End Sub
        Tick.Start()
    End Sub

    Function Field(Of T)(Target As Object, Name As String) As T
        Return CType(Target.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Target), T)
    End Function

    ''' <summary>
    ''' Raises a control's event the way Windows Forms does, through its protected On... method.
    ''' </summary>
    Sub Raise(Target As Control, Method As String, Args As EventArgs)
        GetType(Control).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>
    ''' The text of each entry of paint data, its records' characters joined.
    ''' </summary>
    Function Texts(Data As List(Of String)) As List(Of String)
        Return Data.Select(Function(E) String.Concat(E.Split("#"c).Select(Function(R) R.Split("@"c)(0)))).ToList
    End Function
End Module
