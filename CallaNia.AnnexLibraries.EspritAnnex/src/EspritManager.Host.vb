Option Explicit On
Option Strict On

''' <summary>
''' The link to the host: the constructor keeps the host objects and follows the host's events;
''' the document's objects are kept while a document is open and let go when it closes.
''' </summary>
Partial Public Class EspritManager

   ''' <summary>
   ''' Index of the two slots of the technology utility: linear and circular technologies use
   ''' the same one.
   ''' </summary>
   Protected Enum eTechnologyOperation
      Linear = 0
      Circular = 1
   End Enum

   Private Sub New(ByVal espritApplication As Esprit.Application)

      _Application = espritApplication
      With espritApplication
         _AddIn = .AddIn
         _Configuration = .Configuration
         _Menus = .Menus
         _OutputWindow = .OutputWindow
         _EventWindow = .EventWindow
         _SolidSession = .SolidSession
         _HolesRecognition = .HolesRecognition
         _ApplicationWindow = New UtilityAnnex.WindowWrapper(.HWND)
         _IsEspritEdge = .MajorVersion >= 2023
      End With
      _DigitizedPoints = New Dictionary(Of String, EspritGeometryBase.IComPoint)

      AddHandler espritApplication.AfterDocumentOpen, AddressOf Application_AfterDocumentOpen
      AddHandler espritApplication.AfterTemplateOpen, AddressOf Application_AfterTemplateOpen
      AddHandler espritApplication.BeforeDocumentClose, AddressOf Application_BeforeDocumentClose
      AddHandler espritApplication.AfterDocumentClose, AddressOf Application_AfterDocumentClose
      AddHandler espritApplication.AfterDocumentClose, AddressOf ReleaseDocument
      AddHandler espritApplication.BeforeQuit, AddressOf Application_BeforeQuit

   End Sub

   Private Shared Sub Application_BeforeDocumentClose()
      RaiseEvent BeforeDocumentClose()
   End Sub

   ''' <summary>
   ''' Keeps the open document's objects and raises InitializeDocument (with the file name of a
   ''' saved document, else an empty name), once for each document. Without an open document
   ''' nothing is kept or raised.
   ''' </summary>
   Protected Shared Sub RaiseInitializeDocument(ByVal fileName As String, ByVal isSaved As Boolean)

      Dim openDocument As Esprit.Document = _Application?.Document
      If openDocument Is Nothing OrElse openDocument Is _Document Then Return

      ReleaseDocument()
      _Document = openDocument
      With openDocument
         _DocumentProperties = .DocumentProperties
         _DocumentCustomProperties = .CustomProperties
         _FeatureRecognition = .FeatureRecognition
         _GraphicsCollection = .GraphicsCollection
         _Group = .Group
         _PartOperations = .PartOperations
         _Windows = .Windows
      End With
      _Tools = TryCast(GetDocumentTools(openDocument), EspritTools.Tools)
      AddHandler _Group.OnAdd, AddressOf Group_OnAdd

      RaiseEvent InitializeDocument(If(isSaved, fileName, String.Empty))

   End Sub

   ''' <summary>The document's tool list, where the host has one.</summary>
   Private Shared Function GetDocumentTools(document As Esprit.Document) As Object
      Try
         Return CallByName(document, "Tools", CallType.Get)
      Catch noTools As Exception
         Return Nothing
      End Try
   End Function

   ''' <summary>Lets go of the objects of a document that is closing.</summary>
   Private Shared Sub ReleaseDocument()
      If _Group IsNot Nothing Then RemoveHandler _Group.OnAdd, AddressOf Group_OnAdd
      _Document = Nothing
      _DocumentProperties = Nothing
      _DocumentCustomProperties = Nothing
      _FeatureRecognition = Nothing
      _GraphicsCollection = Nothing
      _Group = Nothing
      _PartOperations = Nothing
      _Windows = Nothing
      _Tools = Nothing
      _Origin = Nothing
      _XAxis = Nothing
      _YAxis = Nothing
      _ZAxis = Nothing
      _DigitizedPoints?.Clear()
   End Sub

End Class
