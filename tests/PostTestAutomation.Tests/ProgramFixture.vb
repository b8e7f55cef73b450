Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports PTA = CallaNia.Applications.PostTestAutomation

''' <summary>
''' The program's main form, made as My.Application makes it (its default instance, which the log
''' viewer's Esc reaches) and shown once for all the jobs: the program keeps its host and Excel
''' managers for the life of the process. The form lives on a thread of its own that pumps its
''' messages; each job runs there through <see cref="Run"/>.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly uiThread As Thread
    Friend Form As PTA.StartUpForm
    ''' <summary>The test configuration named once the form was shown.</summary>
    Friend StartSelection As String

    Public Sub New()
        uiThread = New Thread(Sub()
                                  Do
                                      Dim nextAction As Action = Nothing
                                      If work.TryTake(nextAction, 20) Then nextAction() Else Application.DoEvents()
                                  Loop Until work.IsCompleted
                              End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        Run(Sub()
                TestConfiguration.Prepare()
                ' The first start asks for the machine tools' folder. The configuration's root holds
                ' none, nor do the folders above it up to the file system's root: Retry asks again. The
                ' application-wide switch that shows Update Reports and the workbooks manager is set
                ' meanwhile, once the program has read its settings.
                TestConfiguration.AnswerDialog(Sub() Form = PTA.My.MyProject.Forms.StartUpForm,
                                               Sub(dialog)
                                                   PTA.My.MySettings.Default.Item("EnableZaldaNoGroupFunctions") = True
                                                   TestConfiguration.ChooseFolder(dialog, TestConfiguration.Root)
                                               End Sub,
                                               Sub(message) TestConfiguration.ClickButton(message, "Retry"),
                                               Sub(dialog) TestConfiguration.ChooseFolder(dialog, TestConfiguration.Parent))
                Form.Show()
                TestConfiguration.Pump()
                StartSelection = Form.TestConfigurationSelection.Text
            End Sub)
    End Sub

    ''' <summary>Runs the action on the form's thread and waits for it; its failure is thrown here.</summary>
    Friend Sub Run(action As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        failure?.Throw()
    End Sub

    ''' <summary>
    ''' Closes the form as the user would; the settings and the Last User configuration are saved
    ''' first, the host and Excel let go.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub()
                Form.Close()
                TestConfiguration.Pump()
            End Sub)
        work.CompleteAdding()
        uiThread.Join()
        IO.Directory.Delete(TestConfiguration.Root, True)
    End Sub

End Class
