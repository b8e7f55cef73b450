Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports PTA = CallaNia.Applications.PostTestAutomation

''' <summary>
''' A small test configuration in a folder of its own: one machine tool (Mill) with two part files
''' and one post, the host's install folder with the post compiler and post processor stand-ins,
''' and the registry keys the installer writes. The program's main form is driven in this process.
''' </summary>
Friend Module TestConfiguration

    Friend ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "pta-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Parent As String = Path.Combine(Root, "Machine Tools")
    Friend ReadOnly MachineToolFolder As String = Path.Combine(Parent, "Mill")
    Private prepared As Boolean

    Friend Sub Prepare()
        If prepared Then Return
        prepared = True
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
        ' A fresh profile: the program's user settings are kept in the configuration's own folder.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "profile"))
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim repository As New DirectoryInfo(here)
        While Not File.Exists(Path.Combine(repository.FullName, "CallaNia.sln"))
            repository = repository.Parent
        End While
        ' The install's program folder gets the stand-ins; the post processor stand-in also stands
        ' in for the host's program file, whose file version the program reads as the host's build.
        Dim prog As String = Path.Combine(Root, "install", "Prog")
        Directory.CreateDirectory(prog)
        For Each standIn As String In Directory.GetFiles(Path.Combine(repository.FullName, "stubs", "tools", "gpc", "bin", "Prog"))
            File.Copy(standIn, Path.Combine(prog, Path.GetFileName(standIn)))
        Next
        File.Copy(Path.Combine(prog, "gp.exe"), Path.Combine(prog, "esprit.exe"), True)
        ' The install path and current build, written as the README does it.
        Using register As Process = Process.Start(New ProcessStartInfo(Path.Combine(prog, "gpc.exe"), "-register") With {.UseShellExecute = False})
            register.WaitForExit()
        End Using
        CopyFolder(Path.Combine(here, "Data", "Mill"), MachineToolFolder)
        ' A fresh start: the Last User configuration of an earlier run is gone.
        File.Delete(Path.Combine(Application.CommonAppDataPath, "..", "LastUserConfiguration.xml"))
    End Sub

    ''' <summary>
    ''' Chooses the folder in the folder dialog as a user would: opens My Computer, then the folders
    ''' of the path from the file system's root, selects the last one and clicks OK.
    ''' </summary>
    Friend Sub ChooseFolder(dialog As Form, folder As String)
        Dim tree As TreeView = AllControls(dialog).OfType(Of TreeView)().Single()
        Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(child) child.Text = "My Computer")
        node.Expand()
        node = node.Nodes.Cast(Of TreeNode)().Single(Function(child) CStr(child.GetType().GetProperty("RealPath").GetValue(child)) = "/")
        For Each name As String In folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().Single(Function(child) child.Text = name)
        Next
        tree.SelectedNode = node
        ClickButton(dialog, "OK")
    End Sub

    Private Sub CopyFolder(source As String, target As String)
        Directory.CreateDirectory(target)
        For Each file As String In Directory.GetFiles(source)
            IO.File.Copy(file, Path.Combine(target, Path.GetFileName(file)), True)
        Next
        For Each folder As String In Directory.GetDirectories(source)
            CopyFolder(folder, Path.Combine(target, Path.GetFileName(folder)))
        Next
    End Sub

    Friend Sub Pump(Optional milliseconds As Integer = 300)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>Clicks the button and lets the form run until its work is done and it shows again.</summary>
    Friend Sub RunTask(form As PTA.StartUpForm, button As Button, Optional whileRunning As Action = Nothing)
        Dim failure As Exception = Nothing
        Dim failed As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = e.Exception
        AddHandler Application.ThreadException, failed
        If Not button.CanSelect Then Throw New InvalidOperationException(button.Name & " is not enabled.")
        button.PerformClick()
        Dim deadline As Date = Now.AddMinutes(3)
        Do
            Application.DoEvents()
            Thread.Sleep(20)
            whileRunning?.Invoke()
        Loop While (form.BackgroundWorker1.IsBusy OrElse Not form.Visible) AndAlso Now < deadline
        Pump()
        RemoveHandler Application.ThreadException, failed
        If failure IsNot Nothing Then Throw New Exception("The task failed.", failure)
        If Not form.Visible Then Throw New TimeoutException(button.Name & ": the task never returned.")
    End Sub

    ''' <summary>
    ''' Runs an action that shows modal dialogs, and has them answered by a timer: each handler in
    ''' turn gets the next dialog shown and clicks or closes it.
    ''' </summary>
    Friend Sub AnswerDialog(action As Action, ParamArray answers() As Action(Of Form))
        Dim answered As Integer = 0
        Dim last As Form = Nothing
        Using timer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(open) open.Modal)
                                       If dialog Is Nothing OrElse dialog Is last OrElse answered = answers.Length Then Return
                                       last = dialog
                                       answered += 1
                                       answers(answered - 1)(dialog)
                                   End Sub
            timer.Start()
            action()
            timer.Stop()
        End Using
        Pump()
    End Sub

    ''' <summary>Clicks the dialog's button whose text (without the access key) is the one given.</summary>
    Friend Sub ClickButton(dialog As Form, text As String)
        Dim button As Button = AllControls(dialog).OfType(Of Button)().First(Function(candidate) candidate.Text.Replace("&", "") = text)
        button.PerformClick()
    End Sub

    ''' <summary>The log viewer's lines, for a failure message.</summary>
    Friend Function LogText() As String
        Return String.Join(vbLf, PTA.OutputFilesLog.Items.Select(Function(item) String.Join(" | ", item.PartFileName, item.PostFileName, item.OutputType, item.Comment)).
                           Concat(PTA.PartFileLog.Items.Select(Function(item) item.PartFileName & " | " & item.Comment)))
    End Function

    ''' <summary>Checks the Mill machine tool in the main form's list, as a user would.</summary>
    Friend Sub EnableMachineTool(form As PTA.StartUpForm)
        form.MachineToolsList.SetItemChecked(0, True)
        form.MachineToolsList.SelectedIndex = -1
        form.MachineToolsList.SelectedIndex = 0
        Pump()
    End Sub

    ''' <summary>Enables exactly the output types given.</summary>
    Friend Sub EnableOutputTypes(ParamArray types() As PTA.OutputFileType)
        For Each outputType As PTA.PostOutputType In PTA.ConfigurationManager.ActiveTestConfiguration.PostOutputTypesBindable
            outputType.Enabled = types.Contains(outputType.value)
        Next
    End Sub

    Friend Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

End Module
