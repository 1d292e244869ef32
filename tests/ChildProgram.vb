''' <summary>
''' The test program's own start, used by RunChild: it shows Form1 and clicks Çıkış ("exit"), or
''' puts a path in the path box and clicks Aktar ("transfer path"), answering message boxes, for
''' the paths that end the whole process with End.
''' </summary>
Module ChildProgram
    Sub Main(args() As String)
        Dim f = ShowForm()
        Console.WriteLine("Form1 shown")
        Answering(Sub()
                      If args(0) = "exit" Then
                          f.Button2.PerformClick()
                      Else
                          f.TextBox1.Text = args(1)
                          f.Button3.PerformClick()
                      End If
                      WaitFor(Function() False)
                  End Sub)
        Console.WriteLine("Form1 still running")
    End Sub
End Module
