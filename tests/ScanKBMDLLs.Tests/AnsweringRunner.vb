Imports System.Threading

''' <summary>
''' Started by the tests as "mono CallaNia.Tests.ScanKBMDLLs.exe" with no argument, so that the
''' program's own Startup.Main asks its Yes/No/Cancel question; every message box it shows is
''' answered with the DialogResult named in the variable SCANKBMDLLS_ANSWER.
''' </summary>
Module AnsweringRunner
    <STAThread>
    Sub Main()
        Dim answer = CType([Enum].Parse(GetType(DialogResult), Environment.GetEnvironmentVariable("SCANKBMDLLS_ANSWER")), DialogResult)
        Dim answering As New Thread(
            Sub()
                Do
                    Thread.Sleep(100)
                    Try
                        For Each box In Application.OpenForms.Cast(Of Form)().ToArray()
                            If box.IsHandleCreated Then box.BeginInvoke(Sub() box.DialogResult = answer)
                        Next
                    Catch ex As InvalidOperationException
                        ' The list changed while it was read, or the box has just closed: read again.
                    End Try
                Loop
            End Sub) With {.IsBackground = True}
        answering.Start()
        Type.GetType("ScanKBMDLLs.Startup, ScanKBMDLLs", True).GetMethod("Main").Invoke(Nothing, Nothing)
    End Sub
End Module
