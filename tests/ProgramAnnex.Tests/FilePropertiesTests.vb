Imports System.IO
Imports CallaNia.AnnexLibraries.ProgramAnnex
Imports Xunit

''' <summary>
''' The metadata scan of a folder of part files.
''' </summary>
Public Class FilePropertiesTests

    <Fact>
    Public Sub Scan_ListsThePartFilesOfTheFolderTreeWithTheirProperties()
        ' The folder name ends in a new GUID so that separate runs do not share files, and the
        ' Finally block deletes it with everything in it.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ProgramAnnexScan" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "Sub"))
        Try
            ' The Notes value holds literal backslash-n pairs, since VB strings have no escapes.
            ' The test expects NotesLine1 to be "First note", not the empty text before the first
            ' pair. The empty part file and the .txt file with the same key=value form are both
            ' absent from the expected lists.
            File.WriteAllLines(Path.Combine(folder, "Bracket.esprit"), {"Author=Ann", "Title=Bracket", "BuildLastSaved=20.0.3", "Notes=\nFirst note\nSecond", "DateLastSaved=2026-12-01T10:00:00"})
            File.WriteAllLines(Path.Combine(folder, "Sub", "Axle.esprit"), {"Author=Bob", "Title=Axle", "BuildLastSaved=20.0.1"})
            File.WriteAllText(Path.Combine(folder, "Broken.esprit"), "")
            File.WriteAllText(Path.Combine(folder, "Readme.txt"), "Author=Nobody")

            Dim recursive As New EspritFilePropertiesManager(folder)
            Dim topOnly As New EspritFilePropertiesManager(folder, recurseSubFolders:=False)

            ' The expected order is by file name, so the subfolder's Axle comes first and Items(1)
            ' below is Bracket.
            Assert.Equal({"Axle.esprit", "Bracket.esprit"}, recursive.Items.Select(Function(item) item.FileName))
            With recursive.Items(1)
                Assert.Equal("Ann", .Author)
                Assert.Equal("Bracket", .Title)
                Assert.Equal("20.0.3", .BuildLastSaved)
                Assert.Equal("First note", .NotesLine1)
                Assert.Equal(New Date(2026, 12, 1, 10, 0, 0), .DateLastSaved)
            End With
            Assert.Equal({"Bracket.esprit"}, topOnly.Items.Select(Function(item) item.FileName))

            ' A descending sort on the Author column moves the Axle entry's author to the top.
            recursive.Sort("Author", ascending:=False)
            Assert.Equal("Bob", recursive.Items(0).Author)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
