''' <summary>
''' The tests' child process: started from a folder of its own, it runs the program's form, prints
''' each message box that the form shows and answers it. Form Load ends the whole process when the
''' settings or the database fail, so those paths run here and not in the test runner.
''' </summary>
Public Module ChildProgram
    Public Sub Main()
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick,
            Sub()
                For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If FormTest.MessageText(dlg) IsNot Nothing Then
                        Console.WriteLine(FormTest.MessageText(dlg))
                        dlg.Close()
                    End If
                Next
            End Sub
        tmr.Start()
        Application.Run(New mFrmH8414MT)
    End Sub
End Module
