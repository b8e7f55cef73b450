' Holds one shared set of Esprit COM references for the whole process: the application, the
' document, windows, recognition and solid helpers. Callers read them through shared read-only
' properties. Callers first call GetEspritManager to create the single instance. Some values are
' created lazily on first read and then cached: the ribbon, the technology utility, the origin and
' the axes. Application event handlers track document opening and the shutdown flag, and forward
' document-close notices to subscribers. At the very end, FinalReleaseComObjects releases the
' cached COM references, after which none of them may be used.
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.EspritAnnex.GeometricUtilities

Partial Public Class EspritManager

   ''' <summary>
   ''' Only the first instance passed in is recorded as the shared singleton. Later calls leave the
   ''' existing one in place, so an instance built after GetEspritManager has already run will not
   ''' replace it.
   ''' </summary>
   Protected Sub New(ByVal espritManager As EspritManager)

      If _EspritManager Is Nothing Then
         _EspritManager = espritManager
      End If

   End Sub

   ''' <summary>
   ''' Lazy singleton accessor. The espritApplication argument matters only on the first call, when
   ''' the instance is constructed from it. Every later call returns that same instance and ignores
   ''' the argument it is given.
   ''' </summary>
   Public Shared Function GetEspritManager(ByVal espritApplication As Esprit.Application) As EspritManager

      If _EspritManager Is Nothing Then
         _EspritManager = New EspritManager(espritApplication)
      End If

      Return _EspritManager

   End Function


#Region " Fields "

   ''' <summary>
   ''' All fields are Shared, so every Add-In in the process sees the same references and the same
   ''' cached values.
   ''' </summary>
   Private Shared _EspritManager As EspritManager
   Private Shared _IsEspritEdge As Boolean
   Private Shared _AddIn As EspritCommands.AddIn
   Private Shared _Application As Esprit.Application
   Private Shared _ApplicationWindow As System.Windows.Forms.IWin32Window
   Private Shared _Configuration As Esprit.Configuration
   Private Shared _Menus As EspritMenus.Menus

   ''' <summary>
   ''' OutputWindow and EventWindow are different in the current version of Esprit.
   ''' </summary>
   Private Shared _OutputWindow As Esprit.OutputWindow
   Private Shared _EventWindow As Esprit.EventWindow

   ''' <summary>
   ''' Stays Nothing until the Ribbon property first succeeds in obtaining it from the application.
   ''' </summary>
   Private Shared _Ribbon As ESPRIT.NetApi.Ribbon.IRibbon
   Private Shared _Document As Esprit.Document

   ''' <summary>
   ''' Keyed by the string that Document.EncodeTechnologyGeometry produces for a single solid
   ''' entity. Group_OnAdd keeps only the most recent digitized point for each key.
   ''' </summary>
   Private Shared _DigitizedPoints As Dictionary(Of String, EspritGeometryBase.IComPoint)

   ''' <summary>
   ''' DocumentProperties are automatically updated, but custom
   ''' properties must be deliberately saved.
   ''' </summary>
   Private Shared _DocumentCustomProperties As EspritProperties.CustomProperties
   Private Shared _DocumentProperties As Esprit.DocumentProperties
   Private Shared _FeatureRecognition As Esprit.FeatureRecognition
   Private Shared _GraphicsCollection As Esprit.GraphicsCollection
   Private Shared _Group As Esprit.Group

   Private Shared _HolesRecognition As EspritSolidsHoles.HolesRecognition

   Private Shared _PartOperations As Esprit.PartOperations
   Private Shared _SolidSession As EspritSolids.SolidSession

   ''' <summary>Circular and linear technologies use the same Utility,
   ''' therefore we only need enough space for 2 items (UBound is 1) in
   ''' the _TechnologyUtility array.</summary>
   Private Shared ReadOnly _TechnologyUtility(1) As EspritTechnology.TechnologyUtility

   Private Shared _Tools As EspritTools.Tools
   Private Shared _Windows As Esprit.Windows

   ''' <summary>Esprit shutdown entails two successive phases:
   ''' a series of BeforeDocumentClose events for each open document,
   ''' immediately after the BeforeQuit Event, and an AfterDocumentClose
   ''' Event, for each open document, as soon as the document has
   ''' successfully closed and Esprit shutdown (disconnection) is complete
   ''' (the ConnectionManager's _ConnectionCount field is zero).</summary>
   Public Shared Event AfterDocumentClose(ByVal espritIsShuttingDown As Boolean)

   Public Shared Event BeforeDocumentClose()

   ''' <summary>The InitializeDocument Event occurs after the user has
   ''' selected a drawing template and before the first AfterDocumentOpen
   ''' event.</summary>
   Public Shared Event InitializeDocument(ByVal fileName As String)

   ''' <summary>
   ''' Sets to true when Esprit shuts down; enables handling of the 
   ''' BeforeDocumentClose and AfterDocumentClose events.
   ''' </summary>
   Private Shared espritIsShuttingDown As Boolean

   ''' <summary>
   ''' Cached lazily by Origin and the axis properties, using whichever document was current at the
   ''' first successful read. Nothing here clears them when the document changes.
   ''' </summary>
   Private Shared _Origin As Esprit.Point
   Private Shared _XAxis As Esprit.Line
   Private Shared _YAxis As Esprit.Line
   Private Shared _ZAxis As Esprit.Line

#End Region ' "Fields "

#Region " Properties "

   Public Shared ReadOnly Property IsEspritEdge As Boolean
      Get
         Return _IsEspritEdge
      End Get
   End Property

   Public Shared ReadOnly Property AddIn As EspritCommands.AddIn
      Get
         Return _AddIn
      End Get
   End Property

   Public Shared ReadOnly Property Application As Esprit.Application
      Get
         Return _Application
      End Get
   End Property

   Public Shared ReadOnly Property ApplicationWindow As System.Windows.Forms.IWin32Window
      Get
         Return _ApplicationWindow
      End Get
   End Property

   Public Shared ReadOnly Property Configuration As Esprit.Configuration
      Get
         Return _Configuration
      End Get
   End Property

   Public Shared ReadOnly Property Menus As EspritMenus.Menus
      Get
         Return _Menus
      End Get
   End Property

   Public Shared ReadOnly Property OutputWindow As Esprit.OutputWindow
      Get
         Return _OutputWindow
      End Get
   End Property

   Public Shared ReadOnly Property EventWindow As Esprit.EventWindow
      Get
         Return _EventWindow
      End Get
   End Property

   ''' <summary>
   ''' When the cast or the call fails, the exception is swallowed and _Ribbon stays Nothing. Each
   ''' later read then tries again instead of failing permanently.
   ''' </summary>
   Public Shared ReadOnly Property Ribbon As ESPRIT.NetApi.Ribbon.IRibbon
      Get
         If _Ribbon Is Nothing Then
            Try
               _Ribbon = DirectCast(Application.Ribbon, ESPRIT.NetApi.Ribbon.IRibbon)

            Catch getRibbonFailure As Exception
            End Try
         End If

         Return _Ribbon
      End Get
   End Property

   Public Shared ReadOnly Property Document As Esprit.Document
      Get
         ' When the application has a document that is not yet cached, the path is read from that
         ' document's properties. A blank or whitespace path is passed to RaiseInitializeDocument
         ' as unsaved. The getter then returns _Document as it stands after that call.
         If _Document Is Nothing AndAlso Application.Document IsNot Nothing Then
            Dim fileName As String = Application.Document.DocumentProperties.Path
            Dim isSaved As Boolean = Not String.IsNullOrWhiteSpace(fileName)

            RaiseInitializeDocument(fileName, isSaved)
         End If

         Return _Document
      End Get
   End Property

   Public Shared ReadOnly Property DigitizedPoints() As Dictionary(Of String, EspritGeometryBase.IComPoint)
      Get
         Return _DigitizedPoints
      End Get
   End Property

   Public Shared ReadOnly Property DocumentCustomProperties() As EspritProperties.CustomProperties
      Get
         Return _DocumentCustomProperties
      End Get
   End Property

   Public Shared ReadOnly Property DocumentProperties() As Esprit.DocumentProperties
      Get
         Return _DocumentProperties
      End Get
   End Property

   Public Shared ReadOnly Property FeatureRecognition As Esprit.FeatureRecognition
      Get
         Return _FeatureRecognition
      End Get
   End Property

   Public Shared ReadOnly Property GraphicsCollection As Esprit.GraphicsCollection
      Get
         Return _GraphicsCollection
      End Get
   End Property

   Public Shared ReadOnly Property Group As Esprit.Group
      Get
         Return _Group
      End Get
   End Property

   Public Shared ReadOnly Property HolesRecognition As EspritSolidsHoles.HolesRecognition
      Get
         Return _HolesRecognition
      End Get
   End Property

   Public Shared ReadOnly Property PartOperations As Esprit.PartOperations
      Get
         Return _PartOperations
      End Get
   End Property

   Public Shared ReadOnly Property SolidSession As EspritSolids.SolidSession
      Get
         Return _SolidSession
      End Get
   End Property

   ''' <summary>
   ''' Falls back to defaultSystemUnit when no document is available. Reading Document here can
   ''' itself trigger RaiseInitializeDocument through the Document getter.
   ''' </summary>
   Public Shared Function SystemUnit(
                  Optional ByVal defaultSystemUnit As EspritConstants.espUnitType =
                                    CType(70, EspritConstants.espUnitType)) _
         As EspritConstants.espUnitType

      If Document Is Nothing Then
         Return defaultSystemUnit
      Else
         Return Document.SystemUnit
      End If
   End Function

   ''' <summary>
   ''' Both technology kinds share a single utility. A non-empty Circular slot always wins.
   ''' Otherwise the Linear slot is created on first use and reused afterwards. Example: with both
   ''' slots empty, the first read creates a TechnologyUtilityClass in the Linear slot. Every later
   ''' read returns that same object, unless something has filled the Circular slot in the meantime.
   ''' </summary>
   Public Shared ReadOnly Property TechnologyUtility As EspritTechnology.TechnologyUtility
      Get
         'Both circular and linear technologies use the same TechnologyUtility.
         If _TechnologyUtility(eTechnologyOperation.Circular) IsNot Nothing Then
            Return _TechnologyUtility(eTechnologyOperation.Circular)

         Else
            If _TechnologyUtility(eTechnologyOperation.Linear) Is Nothing Then
               _TechnologyUtility(eTechnologyOperation.Linear) =
                  New EspritTechnology.TechnologyUtilityClass()
            End If

            Return _TechnologyUtility(eTechnologyOperation.Linear)
         End If
      End Get
   End Property

   Public Shared ReadOnly Property Tools As EspritTools.Tools
      Get
         Return _Tools
      End Get
   End Property

   Public Shared ReadOnly Property Windows As Esprit.Windows
      Get
         Return _Windows
      End Get
   End Property

#End Region ' "Properties "

#Region " "

    ''' <summary>
    ''' Passes the current shutdown flag to subscribers. It is False for ordinary document closes
    ''' and True once Application_BeforeQuit has run.
    ''' </summary>
    Private Shared Sub Application_AfterDocumentClose()

        RaiseEvent AfterDocumentClose(espritIsShuttingDown)

    End Sub

    ''' <summary>
    ''' A document opened from a file is treated as saved, so isSaved is True.
    ''' </summary>
    Private Shared Sub Application_AfterDocumentOpen(ByVal fileName As String)

        RaiseInitializeDocument(fileName, True)

    End Sub

    ''' <summary>
    ''' Handled the same way as an opened document: the file name is forwarded with isSaved True.
    ''' </summary>
    Private Shared Sub Application_AfterTemplateOpen(ByVal fileName As String)

        RaiseInitializeDocument(fileName, True)

    End Sub

    ''' <summary>
    ''' Marks the start of shutdown. AfterDocumentClose events raised after this point report True.
    ''' </summary>
    Private Shared Sub Application_BeforeQuit()
        espritIsShuttingDown = True
    End Sub


   ''' <summary>
   ''' Acts only when digitize information is supplied and the digitized object is a solid entity.
   ''' The entity is encoded on its own as the dictionary key, and its point is added, or replaces
   ''' an earlier point with the same key. DigitizedPoints must already be assigned, or this handler
   ''' throws.
   ''' </summary>
   Private Shared Sub Group_OnAdd(ByRef objects As Array, ByVal DigitizedInfo As Object)

      If DigitizedInfo IsNot Nothing Then
         Dim digitizeInformation As Esprit.DigitizeInformation = DirectCast(DigitizedInfo, Esprit.DigitizeInformation)
         Dim solidEntity As EspritSolids.SolidEntity = Nothing

         If SolidEntityUtilities.IsSolidEntity(digitizeInformation.DigitizedObject, solidEntity) Then
            Dim technologyGeometry As String = Document.EncodeTechnologyGeometry(New EspritSolids.SolidEntity() {solidEntity})

            If Not DigitizedPoints.ContainsKey(technologyGeometry) Then
               DigitizedPoints.Add(technologyGeometry, digitizeInformation.DigitizedPoint)
            Else
               DigitizedPoints(technologyGeometry) = digitizeInformation.DigitizedPoint
            End If
         End If
      End If

   End Sub

   ''' <summary>
   ''' Each cached COM object is released with Marshal.FinalReleaseComObject, which drops its
   ''' runtime-callable wrapper count to zero. The fields are not set to Nothing, so any later use
   ''' through these properties fails. The application is released last, after the objects obtained
   ''' from it.
   ''' </summary>
   Protected Friend Shared Sub FinalReleaseComObjects()

      If _AddIn IsNot Nothing Then
         If Marshal.IsComObject(_AddIn) Then Marshal.FinalReleaseComObject(_AddIn)
      End If
      If _Configuration IsNot Nothing Then
         If Marshal.IsComObject(_Configuration) Then Marshal.FinalReleaseComObject(_Configuration)
      End If
      If _Menus IsNot Nothing Then
         If Marshal.IsComObject(_Menus) Then Marshal.FinalReleaseComObject(_Menus)
      End If
      If _OutputWindow IsNot Nothing Then
         If Marshal.IsComObject(_OutputWindow) Then Marshal.FinalReleaseComObject(_OutputWindow)
      End If
      If _EventWindow IsNot Nothing Then
         If Marshal.IsComObject(_EventWindow) Then Marshal.FinalReleaseComObject(_EventWindow)
      End If
      If _HolesRecognition IsNot Nothing Then
         If Marshal.IsComObject(_HolesRecognition) Then Marshal.FinalReleaseComObject(_HolesRecognition)
      End If
      If _PartOperations IsNot Nothing Then
         If Marshal.IsComObject(_PartOperations) Then Marshal.FinalReleaseComObject(_PartOperations)
      End If
      If _DocumentCustomProperties IsNot Nothing Then
         If Marshal.IsComObject(_DocumentCustomProperties) Then Marshal.FinalReleaseComObject(_DocumentCustomProperties)
      End If
      If _DocumentProperties IsNot Nothing Then
         If Marshal.IsComObject(_DocumentProperties) Then Marshal.FinalReleaseComObject(_DocumentProperties)
      End If
      If _FeatureRecognition IsNot Nothing Then
         If Marshal.IsComObject(_FeatureRecognition) Then Marshal.FinalReleaseComObject(_FeatureRecognition)
      End If
      If _GraphicsCollection IsNot Nothing Then
         If Marshal.IsComObject(_GraphicsCollection) Then Marshal.FinalReleaseComObject(_GraphicsCollection)
      End If
      If _Group IsNot Nothing Then
         If Marshal.IsComObject(_Group) Then Marshal.FinalReleaseComObject(_Group)
      End If
      If _SolidSession IsNot Nothing Then
         If Marshal.IsComObject(_SolidSession) Then Marshal.FinalReleaseComObject(_SolidSession)
      End If
      If _TechnologyUtility(0) IsNot Nothing Then
         If Marshal.IsComObject(_TechnologyUtility(0)) Then Marshal.FinalReleaseComObject(_TechnologyUtility(0))
      End If
      If _TechnologyUtility(1) IsNot Nothing Then
         If Marshal.IsComObject(_TechnologyUtility(1)) Then Marshal.FinalReleaseComObject(_TechnologyUtility(1))
      End If
      If _Tools IsNot Nothing Then
         If Marshal.IsComObject(_Tools) Then Marshal.FinalReleaseComObject(_Tools)
      End If
      If _Windows IsNot Nothing Then
         If Marshal.IsComObject(_Windows) Then Marshal.FinalReleaseComObject(_Windows)
      End If
      If _Document IsNot Nothing Then
         If Marshal.IsComObject(_Document) Then Marshal.FinalReleaseComObject(_Document)
      End If
      If _Application IsNot Nothing Then
         If Marshal.IsComObject(_Application) Then Marshal.FinalReleaseComObject(_Application)
      End If

   End Sub

   ''' <summary>
   ''' Returns Nothing when Windows has not been assigned, thanks to the null-conditional operator.
   ''' </summary>
   Public Shared Function GetActiveWindow() As Esprit.Window
      Return Windows?.ActiveWindow
   End Function

   ''' <summary>
   ''' Builds a line through Origin along the given direction vector. It returns Nothing when there
   ''' is no document.
   ''' </summary>
   Private Shared Function InitializeAxis(ByVal ux As Double, ByVal uy As Double, ByVal uz As Double) As Esprit.Line
      Return Document?.GetLine(Origin, ux, uy, uz)
   End Function

   ''' <summary>
   ''' Without a document this returns Nothing and caches nothing. Otherwise the point at 0,0,0 is
   ''' created once and reused.
   ''' </summary>
   Public Shared ReadOnly Property Origin() As Esprit.Point
      Get
         If Document Is Nothing Then
            Return Nothing

         Else
            If _Origin Is Nothing Then
               _Origin = Document.GetPoint(0, 0, 0)
            End If

            Return _Origin
         End If
      End Get
   End Property

   ''' <summary>
   ''' If the first read happens with no document, Nothing is stored. The Is Nothing check then
   ''' retries on the next read until a document exists, and the line is cached from then on. YAxis
   ''' and ZAxis behave the same way with their own direction vectors.
   ''' </summary>
   Public Shared ReadOnly Property XAxis() As Esprit.Line
      Get
         If _XAxis Is Nothing Then
            _XAxis = InitializeAxis(1.0, 0.0, 0.0)
         End If

         Return _XAxis
      End Get
   End Property

   Public Shared ReadOnly Property YAxis() As Esprit.Line
      Get
         If _YAxis Is Nothing Then
            _YAxis = InitializeAxis(0.0, 1.0, 0.0)
         End If

         Return _YAxis
      End Get
   End Property

   Public Shared ReadOnly Property ZAxis() As Esprit.Line
      Get
         If _ZAxis Is Nothing Then
            _ZAxis = InitializeAxis(0.0, 0.0, 1.0)
         End If

         Return _ZAxis
      End Get
   End Property

#End Region

End Class
