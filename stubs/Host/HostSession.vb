' Stand-in host program (see README): one run of the stand-in host. It keeps the stand-in
' Application, the add-ins MEF found, and the items the script named, and prints after each step
' what changed.
Imports System.ComponentModel.Composition.Hosting
Imports System.IO
Imports System.Reflection
Imports ESPRIT.NetApi.Extensions
Imports Extensibility
Imports Microsoft.Win32

Public Class HostSession

    ''' <summary>The keys the host's installer writes, read by the code through the registry.</summary>
    Public Const EspritKeyName As String = "Software\D.P.Technology\ESPRIT\20"

    Public ReadOnly Property Application As Esprit.Application
    Public ReadOnly Property AddIns As New List(Of IExtension)
    ''' <summary>The items the script made, by the name the script gave them.</summary>
    Public ReadOnly Property Items As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>The collections of the document whose counts are printed after each step.</summary>
    Private Shared ReadOnly ReportedCollections As String() = {"Layers", "Planes", "Points", "Segments", "Arcs", "Circles",
        "Lines", "Curves", "FeatureChains", "Solids", "Tools", "PartOperations", "Group", "SelectionSets", "CustomProperties"}

    ''' <summary>The CL code under which an operation's technology holds the id of its tool.</summary>
    Private Const ToolIdClCode As Integer = 498

    Private ReadOnly output As TextWriter
    Private ReadOnly mainWindow As Form
    Private ReadOnly addInFolders As New List(Of String)
    Private lastCounts As New Dictionary(Of String, Integer)
    Private lastOutputLength As Integer
    Private lastEventCount As Integer
    Private ReadOnly closedDocuments As New Dictionary(Of String, Esprit.Document)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>How each operation parameter was shown at the last step: its caption, or hidden.</summary>
    Private ReadOnly lastCaptions As New Dictionary(Of EspritTechnology.Parameter, String)

    Public Sub New(output As TextWriter)
        Me.output = output
        _Application = New Esprit.Application With {.MajorVersion = 2023, .MinorVersion = 1, .ReleaseNumber = 0,
                                                    .BuildNumber = 2320, .LicenseKey = "STAND-IN-0000"}
        ' The host's main window, owner of the add-ins' dialogs; without a display there is none.
        Try
            mainWindow = New Form With {.Text = "Stand-in host", .ShowInTaskbar = False}
            Application.HWND = mainWindow.Handle.ToInt32()
        Catch noDisplay As Exception
            output.WriteLine("no main window: " & noDisplay.GetBaseException().Message)
        End Try
        WriteInstallKeys(Application)
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveFromAddInFolders
    End Sub

    ''' <summary>
    ''' Writes the install path (the folder above this program's, as for a program in the host's
    ''' Prog folder) and the current build, as the host's installer would.
    ''' </summary>
    Public Shared Sub WriteInstallKeys(application As Esprit.Application)
        Dim programFolder As String = Path.GetDirectoryName(GetType(HostSession).Assembly.Location)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(EspritKeyName)
            key.SetValue("CurrentBuild", String.Join(".", application.MajorVersion, application.MinorVersion, application.ReleaseNumber, application.BuildNumber))
        End Using
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(EspritKeyName & "\Setup")
            key.SetValue("InstallPath", Directory.GetParent(programFolder).FullName)
        End Using
    End Sub

    ''' <summary>
    ''' Finds the add-ins the assemblies export as IExtension, connects each as the host does at
    ''' start-up, then opens a document.
    ''' </summary>
    Public Sub Start(addInAssemblies As IEnumerable(Of Assembly))
        addInFolders.AddRange(addInAssemblies.Select(Function(addInAssembly) Path.GetDirectoryName(addInAssembly.Location)))
        Dim catalog As New AggregateCatalog(addInAssemblies.Select(Function(addInAssembly) New AssemblyCatalog(addInAssembly)))
        Dim container As New CompositionContainer(catalog)
        For Each addIn As IExtension In container.GetExportedValues(Of IExtension)()
            AddIns.Add(addIn)
            output.WriteLine("loaded " & addIn.GetType().FullName & " (" & addIn.Publisher & ")")
            DirectCast(addIn, IDTExtensibility2).OnConnection(Application, ext_ConnectMode.ext_cm_Startup, addIn, Nothing)
        Next
        For Each addIn As IExtension In AddIns
            DirectCast(addIn, IDTExtensibility2).OnStartupComplete(Nothing)
        Next
        Report()
        Run("open " & Path.Combine(Path.GetTempPath(), "StandInPart.esp"))
    End Sub

    ''' <summary>
    ''' What an add-in loads by name is also looked for beside the add-ins, as the host looks in
    ''' its own folders.
    ''' </summary>
    Private Function ResolveFromAddInFolders(sender As Object, args As ResolveEventArgs) As Assembly
        For Each folder As String In addInFolders
            Dim fileName As String = Path.Combine(folder, New AssemblyName(args.Name).Name & ".dll")
            If File.Exists(fileName) Then Return Assembly.LoadFrom(fileName)
        Next
        Return Nothing
    End Function

    ''' <summary>Runs one line of a script; blank lines and lines starting with # are skipped.</summary>
    Public Sub Run(line As String)
        Dim words As String() = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        If words.Length = 0 OrElse words(0).StartsWith("#") Then Return
        output.WriteLine("> " & line.Trim())
        Try
            RunStep(words(0).ToLowerInvariant(), words.Skip(1).ToArray())
        Catch ex As Exception
            output.WriteLine("  failed in " & ex.TargetSite?.Name & ": " & ex.GetType().Name & ": " & ex.Message)
        End Try
        Report()
    End Sub

    Private Sub RunStep(action As String, args As String())
        Dim document As Esprit.Document = Application.Document
        Select Case action
            Case "open"
                ' A document closed in this run is opened again as it was (as if saved); else a new one.
                Dim closedDocument As Esprit.Document = Nothing
                If closedDocuments.TryGetValue(args(0), closedDocument) Then Application.OpenDocument(args(0), closedDocument) Else Application.OpenDocument(args(0))
            Case "new" : Application.NewDocument(If(args.Length > 0, args(0), ""))
            Case "close"
                If document IsNot Nothing Then closedDocuments(document.DocumentProperties.Path) = document
                Application.CloseDocument()
            Case "point" : Items(args(0)) = document.Points.Add(Number(args(1)), Number(args(2)), Number(args(3)))
            Case "segment" : Items(args(0)) = document.Segments.Add(NewPoint(args, 1), NewPoint(args, 4))
            Case "arc" : Items(args(0)) = document.Arcs.Add(NewPoint(args, 1), Number(args(4)), Radians(args(5)), Radians(args(6)))
            Case "circle" : Items(args(0)) = document.Circles.Add(NewPoint(args, 1), Number(args(4)))
            Case "layer" : Items(args(0)) = document.Layers.Add(args(0))
            Case "plane" : Items(args(0)) = document.Planes.Add(args(0))
            Case "box" : Items(args(0)) = document.Solids.Add(New EspritSolids.SolidBodyClass(ComPoint(args, 1), ComPoint(args, 4)))
            Case "select"
                ' The pick goes to the group, and to the active selection set where there is one.
                Dim activeSelectionSet As Esprit.SelectionSet = document.ActiveSelectionSet
                document.Group.Clear()
                activeSelectionSet?.RemoveAll()
                For Each name As String In args
                    document.Group.Add(Items(name))
                    activeSelectionSet?.Add(Items(name))
                Next
            Case "pick"
                ' A pick in the graphics: the item goes to the group with where it was picked; a
                ' pick on a solid gives the face nearest the point, with the solid as its owner.
                Dim info As New Esprit.DigitizeInformation With {.DigitizedGraphicObject = TryCast(Items(args(0)), Esprit.IGraphicObject), .DigitizedPoint = ComPoint(args, 1)}
                info.DigitizedObject = If(TypeOf Items(args(0)) Is Esprit.Solid, NearestFace(CType(Items(args(0)), Esprit.Solid), info), Items(args(0)))
                document.Group.Add(info.DigitizedObject, info)
            Case "machine" : document.InitialMachineSetup.MachineFileName = args(0)
            Case "tool"
                Dim tool As EspritTechnology.Tool = document.Tools.Add(ParseEnum(Of EspritConstants.espToolType)(args(1)))
                tool.ToolID = args(0)
                Items(args(0)) = tool
            Case "operation"
                Dim technology = CType(New EspritTechnology.TechnologyUtility().CreateTechnology(ParseEnum(Of EspritConstants.espTechnologyType)(args(1)), document.SystemUnit), EspritTechnology.Technology)
                ' The operation's technology names its tool under the tool-id CL code.
                If args.Length > 2 Then technology.AddParameter(New EspritTechnology.Parameter With {.Name = "ToolID", .Caption = "Tool ID", .ClCode = ToolIdClCode, .Value = CType(Items(args(2)), EspritTechnology.Tool).ToolID})
                Dim operation As Esprit.PartOperation = document.PartOperations.Add(technology, If(args.Length > 3, Items(args(3)), Nothing))
                operation.Name = args(0)
                Items(args(0)) = operation
            Case "click" : CType(Application.Ribbon, ESPRIT.NetApi.Ribbon.RibbonStandIn).ClickButton(args(0))
            Case "command" : Application.AddIn.RunCommand(CInt(args(0)), CInt(args(1)))
            Case "disconnect"
                For Each addIn As IExtension In AddIns.Where(Function(a) args.Length = 0 OrElse a.GetType().Name = args(0) OrElse a.GetType().FullName = args(0)).ToList()
                    Disconnect(addIn, ext_DisconnectMode.ext_dm_UserClosed)
                Next
            Case "quit"
                For Each addIn As IExtension In AddIns
                    DirectCast(addIn, IDTExtensibility2).OnBeginShutdown(Nothing)
                Next
                Application.Shutdown()
                For Each addIn As IExtension In AddIns.ToList()
                    Disconnect(addIn, ext_DisconnectMode.ext_dm_HostShutdown)
                Next
            Case Else
                Throw New ArgumentException("unknown action '" & action & "'")
        End Select
    End Sub

    Private Sub Disconnect(addIn As IExtension, mode As ext_DisconnectMode)
        AddIns.Remove(addIn)
        DirectCast(addIn, IDTExtensibility2).OnDisconnection(mode, Nothing)
        output.WriteLine("  disconnected " & addIn.GetType().FullName)
    End Sub

    ''' <summary>
    ''' The face of a solid nearest the picked point; the pick's information gets where the point
    ''' lies on it, as fractions of the face's U and V ranges.
    ''' </summary>
    Private Function NearestFace(solid As Esprit.Solid, info As Esprit.DigitizeInformation) As EspritSolids.SolidFace
        Dim nearest As EspritSolids.SolidFace = Nothing, nearestDistance As Double = Double.MaxValue
        Dim session As EspritSolids.SolidSession = Application.Document.SolidSession ' makes the body's faces
        Dim p As EspritGeometryBase.IComPoint = info.DigitizedPoint
        For Each face As EspritSolids.SolidFace In solid.SolidBody.SolidFaces
            Dim uMinimum, uMaximum, vMinimum, vMaximum As Double
            face.FaceLimits(uMinimum, uMaximum, vMinimum, vMaximum)
            Dim surface As EspritSolids.SolidSurface = face.SolidSurface
            Dim origin = surface.PointAlong(uMinimum, vMinimum)
            Dim u As Double = Fraction(origin, surface.PointAlong(uMaximum, vMinimum), p), v As Double = Fraction(origin, surface.PointAlong(uMinimum, vMaximum), p)
            Dim q = surface.PointAlong(uMinimum + u * (uMaximum - uMinimum), vMinimum + v * (vMaximum - vMinimum))
            Dim distance As Double = Math.Sqrt((p.X - q.X) ^ 2 + (p.Y - q.Y) ^ 2 + (p.Z - q.Z) ^ 2)
            If distance < nearestDistance Then
                nearest = face : nearestDistance = distance
                info.DigitizedSurfacePercentU = u : info.DigitizedSurfacePercentV = v
            End If
        Next
        Return nearest
    End Function

    ''' <summary>How far along from a to b the point p lies, within 0 to 1.</summary>
    Private Shared Function Fraction(a As EspritGeometryBase.IComPoint, b As EspritGeometryBase.IComPoint, p As EspritGeometryBase.IComPoint) As Double
        Dim lengthSquared As Double = (b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2 + (b.Z - a.Z) ^ 2
        If lengthSquared = 0 Then Return 0
        Return Math.Max(0, Math.Min(1, ((p.X - a.X) * (b.X - a.X) + (p.Y - a.Y) * (b.Y - a.Y) + (p.Z - a.Z) * (b.Z - a.Z)) / lengthSquared))
    End Function

    Private Shared Function ParseEnum(Of T)(name As String) As T
        Return CType([Enum].Parse(GetType(T), name, True), T)
    End Function

    Private Shared Function Number(text As String) As Double
        Return Double.Parse(text, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Radians(text As String) As Double
        Return Number(text) * Math.PI / 180
    End Function

    ''' <summary>A point that is not added to the document, from three numbers of the script.</summary>
    Private Function NewPoint(args As String(), first As Integer) As Esprit.Point
        Return Application.Document.GetPoint(Number(args(first)), Number(args(first + 1)), Number(args(first + 2)))
    End Function

    Private Shared Function ComPoint(args As String(), first As Integer) As EspritGeometry.ComPointClass
        Return New EspritGeometry.ComPointClass(Number(args(first)), Number(args(first + 1)), Number(args(first + 2)))
    End Function

    ''' <summary>
    ''' Prints each collection of the document whose count changed, and what the output and event
    ''' windows got since the last step.
    ''' </summary>
    Private Sub Report()
        Dim counts As New Dictionary(Of String, Integer)
        Dim document As Esprit.Document = Application.Document
        If document IsNot Nothing Then
            For Each name As String In ReportedCollections
                counts(name) = CInt(CallByName(CallByName(document, name, CallType.Get), "Count", CallType.Get))
            Next
        End If
        For Each name As String In counts.Keys.Union(lastCounts.Keys)
            Dim before As Integer = If(lastCounts.ContainsKey(name), lastCounts(name), 0)
            Dim after As Integer = If(counts.ContainsKey(name), counts(name), 0)
            If before <> after Then output.WriteLine("  " & name & ": " & before & " -> " & after)
        Next
        lastCounts = counts

        ' The parameters of the operations whose caption changed, or that were hidden or shown.
        If document IsNot Nothing Then
            For Each operation As Esprit.PartOperation In document.PartOperations
                If operation.Technology Is Nothing Then Continue For
                For Each parameter As EspritTechnology.Parameter In operation.Technology.OfType(Of EspritTechnology.Parameter)()
                    Dim shown As String = If(parameter.Hidden, "hidden", "'" & parameter.Caption & "'")
                    Dim before As String = Nothing
                    If lastCaptions.TryGetValue(parameter, before) AndAlso before <> shown Then output.WriteLine("  " & operation.Name & " " & parameter.Name & ": " & before & " -> " & shown)
                    lastCaptions(parameter) = shown
                Next
            Next
        End If

        Dim text As String = Application.OutputWindow.Contents.ToString()
        If text.Length < lastOutputLength Then lastOutputLength = 0
        For Each outputLine As String In text.Substring(lastOutputLength).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            output.WriteLine("  output window: " & outputLine)
        Next
        lastOutputLength = text.Length
        Dim messages As List(Of String) = Application.EventWindow.Messages
        For Each message As String In messages.Skip(Math.Min(lastEventCount, messages.Count))
            output.WriteLine("  event window: " & message)
        Next
        lastEventCount = messages.Count
    End Sub

End Class
