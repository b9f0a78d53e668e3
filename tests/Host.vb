Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs the plug-in the way the host program in stubs/ does.</summary>
Friend Module Host

    ''' <summary>
    ''' Opens a drawing beside the tests as the active document and loads the plug-in; returns what
    ''' loading wrote to the command line.
    ''' </summary>
    Friend Function Open(Optional ByVal FileName As String = "drawing.txt") As String
        StandIn.DrawingFile.Open(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName))
        Return Capture(Sub() CivilHost.LoadPlugIn(GetType(ElviNor.CivilToolsLoad).Assembly))
    End Function

    ''' <summary>What the action writes to the command line.</summary>
    Friend Function Capture(ByVal Action As Action) As String
        Dim Out As New StringWriter()
        Dim Previous As TextWriter = Console.Out
        Console.SetOut(Out)
        Try
            Action()
        Finally
            Console.SetOut(Previous)
        End Try
        Return Out.ToString
    End Function

    ''' <summary>Runs Act on the first shown form that Find picks, from the message loop.</summary>
    Private Function WhenShown(ByVal Find As Func(Of Form, Boolean), ByVal Act As Action(Of Form)) As Timer
        Dim Timer As New Timer With {.Interval = 50}
        AddHandler Timer.Tick, Sub()
                                   Dim F As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(O) O.Visible AndAlso Find(O))
                                   If F Is Nothing Then Return
                                   Timer.Dispose()
                                   Act(F)
                               End Sub
        Timer.Start()
        Return Timer
    End Function

    ''' <summary>
    ''' Runs the command; once its dialog shows, Act gets it, and then the dialog is closed. Returns
    ''' the block references that the command added, as the host lists them; Messages gets the
    ''' command line output.
    ''' </summary>
    Friend Function RunWithDialog(Of TForm As Form)(ByVal Command As String, ByVal Act As Action(Of TForm), Optional ByRef Messages As String = Nothing) As List(Of String)
        Dim Failure As Exception = Nothing
        Dim Added As List(Of String) = Nothing
        Using WhenShown(Function(F) TypeOf F Is TForm,
                        Sub(F)
                            Try
                                Act(CType(F, TForm))
                            Catch ex As Exception
                                Failure = ex
                            End Try
                            F.Close()
                        End Sub)
            Messages = Capture(Sub() Added = CivilHost.RunCommand(Command))
        End Using
        If Failure IsNot Nothing Then Throw New Exception("in the dialog: " & Failure.Message, Failure)
        Return Added
    End Function

    ''' <summary>Accepts the next file dialog that shows, as its OK button would.</summary>
    Friend Sub AcceptFileDialog()
        WhenShown(Function(F) F.AcceptButton IsNot Nothing AndAlso Not F.GetType.Namespace.StartsWith("ElviNor"), Sub(F) F.AcceptButton.PerformClick())
    End Sub

End Module
