''' <summary>
''' What the tests share: Form1 shown as the program shows it, its private members, and a timer
''' that answers the message boxes and file dialogs that Form1 opens.
''' </summary>
Module TestSupport
    Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Private Running As Boolean

    ''' <summary>
    ''' Runs a test body on a thread of its own that can own windows. Should Form1 reach End inside
    ''' it, the test runner is killed, so that the run fails instead of ending as if it passed.
    ''' </summary>
    Sub RunUi(body As Action)
        Static watching As Boolean
        If Not watching Then
            watching = True
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                If Running Then
                                                                    Console.WriteLine("End was reached inside a test")
                                                                    Process.GetCurrentProcess().Kill()
                                                                End If
                                                            End Sub
        End If
        Running = True
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        Running = False
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Function ShowForm() As Form1
        Dim f As New Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function CallPrivate(f As Form1, name As String, ParamArray args() As Object) As Object
        Try
            Return GetType(Form1).GetMethod(name, Hidden).Invoke(f, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Function PrivateField(f As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, Hidden).GetValue(f)
    End Function

    ''' <summary>Sets the server name as Button3_Click does when no SQLEXPRESS key is found.</summary>
    Sub UseDefaultInstance(f As Form1)
        GetType(Form1).GetField("SQLSunucuAdi", Hidden).SetValue(f, ".")
    End Sub

    ''' <summary>
    ''' Runs action while every message box that opens is printed as "caption|text", recorded and
    ''' closed, and every file dialog is handed to answerDialog.
    ''' </summary>
    Function Answering(action As Action, Optional answerDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       Dim shown = f.Text & "|" & CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f))
                                       Console.WriteLine("MessageBox: " & shown)
                                       seen.Add(shown)
                                       f.Close()
                                   ElseIf f.GetType().Name = "DialogForm" AndAlso answerDialog IsNot Nothing Then
                                       answerDialog(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Keeps the message loop running until done holds or the seconds run out.</summary>
    Function WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While Not done()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>
    ''' Runs this test program as a child process in its ChildProgram mode, for the paths that end
    ''' in End; returns what it printed, after it exits (or is killed after a minute).
    ''' </summary>
    Function RunChild(env As Dictionary(Of String, String), ParamArray args() As String) As String
        Dim info As New ProcessStartInfo("mono", """" & Assembly.GetExecutingAssembly().Location & """ " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        If env IsNot Nothing Then
            For Each pair In env
                info.EnvironmentVariables(pair.Key) = pair.Value
            Next
        End If
        Using p = Process.Start(info)
            Dim output = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(60000) Then
                p.Kill()
                Return output.Result & "NOT ENDED"
            End If
            Return output.Result & "EXIT " & p.ExitCode
        End Using
    End Function
End Module
