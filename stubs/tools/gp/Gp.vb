' Stand-in for the host's post processor gp.exe; not the host's program. It turns a CL file
' (APT-style records such as PARTNO, LOAD/TOOL, SPINDL, FEDRAT, RAPID, GOTO, COOLNT, FINI) into
' NC code, or lists the CL file, as the calls of Post Test Automation expect:
'   gp [-l | -x] "post.pst" "file.cl" ["lookup"] "out.nc"   standard, long or extended NC code
'   gp -d "file.cl" ["lookup"] "listing.txt"                  numbered listing of the CL file
' The NC program is numbered O0001 (the compiled post is a temporary file of each run, so its
' name is not put in the output); a tool change names the tool that the lookup table
' ("T<id>=<name>" lines) gives for it; long output adds the CL line number to each block,
' extended output adds the CL record itself. The post is applied in the plainest way: the text of
' the OUTPUT lines of its procedures (in the compiled post that gpc's stand-in writes: the bytes
' 27 5 0 0, then "@name" ... "end" statements) goes out as it is: @start_of_job after the program
' number, a procedure named after a CL record's word (e.g. @load) before that record's block,
' @end_of_job before the closing "%". Exit code 0 on success, 1 on bad arguments or input.
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Program
    Function Main(args As String()) As Integer
        Try
            Dim mode As String = String.Empty
            Dim files As New List(Of String)(args)
            If files.Count > 0 AndAlso files(0).StartsWith("-") Then
                mode = files(0).ToLowerInvariant()
                files.RemoveAt(0)
            End If
            If mode = "-d" Then
                If files.Count < 2 Then Return Usage()
                File.WriteAllLines(files.Last(), ListClFile(File.ReadAllLines(files(0))))
            Else
                If files.Count < 3 Then Return Usage()
                Dim lookup As New Dictionary(Of String, String)
                If files.Count > 3 Then
                    For Each entry As String In File.ReadAllLines(files(2)).Where(Function(line) line.Contains("="))
                        lookup(entry.Substring(0, entry.IndexOf("="c))) = entry.Substring(entry.IndexOf("="c) + 1)
                    Next
                End If
                File.WriteAllLines(files.Last(), PostClFile(File.ReadAllLines(files(1)), mode, lookup, ReadPost(files(0))))
            End If
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("gp: " & ex.Message)
            Return 1
        End Try
    End Function

    Private Function Usage() As Integer
        Console.Error.WriteLine("usage: gp [-l|-x] post cl-file [lookup] output | gp -d cl-file [lookup] output")
        Return 1
    End Function

    Function ListClFile(clLines As IList(Of String)) As List(Of String)
        Dim listing As New List(Of String)
        For i As Integer = 0 To clLines.Count - 1
            listing.Add((i + 1).ToString().PadLeft(6) & "  " & clLines(i).Trim())
        Next
        Return listing
    End Function

    ''' <summary>The text of the OUTPUT lines of each procedure of the compiled post, by procedure name.</summary>
    Function ReadPost(postPath As String) As Dictionary(Of String, List(Of String))
        Dim procedures As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Dim procedure As List(Of String) = Nothing
        Dim bytes() As Byte = File.ReadAllBytes(postPath)
        Dim start As Integer = If(bytes.Length >= 4 AndAlso bytes(0) = 27, 4, 0)
        For Each statement As String In Encoding.UTF8.GetString(bytes, start, bytes.Length - start).Split({vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
            Dim words() As String = statement.Trim().Split({" "c, vbTab(0)}, 2)
            If words(0).StartsWith("@") Then
                procedure = New List(Of String)
                procedures(words(0).Substring(1)) = procedure
            ElseIf words(0).Equals("end", StringComparison.OrdinalIgnoreCase) Then
                procedure = Nothing
            ElseIf procedure IsNot Nothing AndAlso words(0).Equals("OUTPUT", StringComparison.OrdinalIgnoreCase) AndAlso words.Length > 1 Then
                ' The quoted strings of the line, joined.
                procedure.Add(String.Concat(words(1).Split(""""c).Where(Function(part, index) index Mod 2 = 1)))
            End If
        Next
        Return procedures
    End Function

    Private Function Output(procedures As Dictionary(Of String, List(Of String)), name As String) As IEnumerable(Of String)
        Dim lines As List(Of String) = Nothing
        Return If(procedures.TryGetValue(name, lines), lines, New List(Of String))
    End Function

    Function PostClFile(clLines As IList(Of String), mode As String, lookup As Dictionary(Of String, String), procedures As Dictionary(Of String, List(Of String))) As List(Of String)
        Dim blocks As New List(Of String) From {"%", "O0001"}
        blocks.AddRange(Output(procedures, "start_of_job"))
        Dim sequence As Integer = 0
        Dim rapid As Boolean = False
        Dim feed As String = Nothing
        For i As Integer = 0 To clLines.Count - 1
            Dim record As String = clLines(i).Trim()
            If record.Length = 0 Then Continue For
            Dim slash As Integer = record.IndexOf("/"c)
            Dim word As String = If(slash >= 0, record.Substring(0, slash), record.Split(" "c)(0)).Trim().ToUpperInvariant()
            Dim values() As String = If(slash >= 0, record.Substring(slash + 1).Split(","c).Select(Function(value) value.Trim()).ToArray(), New String() {})
            blocks.AddRange(Output(procedures, word))
            Dim block As String
            Select Case word
                Case "PARTNO"
                    block = "(" & record.Substring(6).Trim() & ")"
                Case "LOAD"
                    block = "T" & values.Last() & " M6"
                    If lookup.ContainsKey("T" & values.Last()) Then block &= " (" & lookup("T" & values.Last()) & ")"
                Case "SPINDL"
                    block = If(values.Length > 0 AndAlso values(0).ToUpperInvariant() = "OFF", "M5", "S" & values(0) & " M3")
                Case "FEDRAT"
                    feed = values(0)
                    Continue For
                Case "RAPID"
                    rapid = True
                    Continue For
                Case "GOTO"
                    block = If(rapid, "G0", "G1")
                    Dim axes() As String = {"X", "Y", "Z"}
                    For axis As Integer = 0 To Math.Min(values.Length, 3) - 1
                        block &= " " & axes(axis) & FormatNumber(values(axis))
                    Next
                    If Not rapid AndAlso feed IsNot Nothing Then block &= " F" & feed
                    rapid = False
                Case "COOLNT"
                    block = If(values.Length > 0 AndAlso values(0).ToUpperInvariant() = "OFF", "M9", "M8")
                Case "FINI", "END"
                    block = "M30"
                Case Else
                    block = "(" & record & ")"
            End Select
            sequence += 10
            block = "N" & sequence & " " & block
            If mode = "-l" Then block &= " (CL " & (i + 1) & ")"
            If mode = "-x" Then block &= " (" & record & ")"
            blocks.Add(block)
        Next
        blocks.AddRange(Output(procedures, "end_of_job"))
        blocks.Add("%")
        Return blocks
    End Function

    Private Function FormatNumber(text As String) As String
        Dim value As Double
        If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return value.ToString("0.0###", CultureInfo.InvariantCulture)
        Return text
    End Function
End Module
