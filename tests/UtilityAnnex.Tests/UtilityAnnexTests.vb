Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Xunit

' Mono's MONO_IOMAP, which the tests run with, crashes now and then when these tests run side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ProcessUtilitiesTests

    <Fact>
    Public Sub RunProcessReturnsExitCodeAndBothStreams()
        Dim output As List(Of String) = Nothing, errors As List(Of String) = Nothing
        ' The shell writes two lines to stdout and one to stderr, then exits with 3. Each stream
        ' comes back through its ByRef list, one entry per line.
        Dim exitCode = ProcessUtilities.RunProcess("/bin/sh", "-c ""echo one; echo two; echo bad >&2; exit 3""", output, errors)
        Assert.Equal(3, exitCode)
        Assert.Equal({"one", "two"}, output)
        Assert.Equal({"bad"}, errors)
    End Sub

    <Fact>
    Public Sub HelpInvokedOnlyByAHelpSwitch()
        ' Help switches match regardless of case, with either "-" or "/". "-help.asc" and a bare
        ' "help" are not help switches.
        Assert.True(ProcessUtilities.HelpInvoked({"prog.exe", "-q", "/HELP"}))
        Assert.True(ProcessUtilities.HelpInvoked({"prog.exe", "-?"}))
        Assert.False(ProcessUtilities.HelpInvoked({"prog.exe", "-q", "-help.asc", "help"}))
    End Sub

End Class

Public Class StringExtensionsTests

    <Fact>
    Public Sub IndexInAndQuoteMeBindAsExtensions()
        ' The match ignores case and returns the first hit, so "B" in "abcb" gives 1, not 3.
        Assert.Equal(1, "B".IndexIn("abcb"))
        Assert.Equal("""C:\my posts\a.asc""", "C:\my posts\a.asc".QuoteMe())
        ' A value that already starts with a quote gets only the closing quote added.
        Assert.Equal("""a b""", """a b".QuoteMe())
    End Sub

End Class

Public Class FileUtilitiesTests

    <Fact>
    Public Sub ShortFilesAndFailedCopiesAreReportedWithoutLosingData()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Try
            Dim listing = IO.Path.Combine(folder, "part.txt")
            IO.File.WriteAllText(listing, "one line")
            Assert.False(FileUtilities.IsEspritCLFileListing(listing))
            ' Overwriting with a missing file as the other argument returns False, and the
            ' existing file keeps its text.
            Assert.False(FileUtilities.TryOverwriteFile(IO.Path.Combine(folder, "missing.txt"), listing))
            Assert.Equal("one line", IO.File.ReadAllText(listing))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class

Public Class DirectoryUtilitiesTests

    <Fact>
    Public Sub RootPathHasNoParent()
        Dim root = IO.Path.GetPathRoot(IO.Path.GetTempPath())
        ' A root has no parent, so the surviving parent of the root is the root itself.
        Assert.Equal(root, DirectoryUtilities.GetSurvivingParent(root))
        Dim parent As IO.DirectoryInfo = Nothing
        Assert.False(DirectoryUtilities.TryGetParentDirectory(root, parent))
    End Sub

End Class

Public Class StringUtilitiesTests

    <Fact>
    Public Sub SeparateListTakesValueArraysAndRounds()
        Assert.Equal("1,2", StringUtilities.CommaSeparate(New Integer() {1, 2}))
        Assert.Equal("", StringUtilities.TabSeparate())
        ' With 0 decimals, 1.4 rounds to 1 and 2.6 rounds to 3. An empty call gives an empty
        ' string.
        Assert.Equal("1" & vbTab & "3", StringUtilities.TabSeparateRounded(0, New Double() {1.4, 2.6}))
    End Sub

End Class
