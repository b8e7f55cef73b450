' Stand-in host program (see README): plays the CAM host for the suite's add-ins here. It is not
' the host: it writes the install keys the code reads, creates the stand-in Application, loads the
' add-in assemblies named on its command line through MEF, connects them, opens a document and
' runs a plain script of user actions, printing after each step what changed in the document and
' in the output and event windows.
Imports System.IO
Imports System.Reflection

Module Program

    Function Main(args As String()) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: CallaNia.StandInHost <script file> [add-in assembly ...]")
            Return 2
        End If
        Dim session As New HostSession(Console.Out)
        session.Start(args.Skip(1).Select(Function(fileName) Assembly.LoadFrom(Path.GetFullPath(fileName))))
        For Each line As String In File.ReadAllLines(args(0))
            session.Run(line)
        Next
        session.Run("quit")
        Return 0
    End Function

End Module
