''' <summary>
''' Posts error, info and warning messages to the ESPRIT event window and keeps per-document state
''' for one shared annex manager. The EventWindowManager instance methods use the category given at
''' construction, while its Shared overloads take a category on each call. The EspritAnnexManager
''' shared constructor hooks document open and close. On open it clears cached state, follows save,
''' create and delete events, builds a SelectionsManager and stamps operations and solids with their
''' original key; on close it unhooks those events and drops that state. Save times per tracked type
''' are kept in a document-level property group and decide whether a later open stamps keys again.
''' </summary>
Public Class EventWindowManager
  ''' <summary>
  ''' Category used by the three instance methods; it is fixed once by the constructor.
  ''' </summary>
  Protected defaultCategory As String
  Public Sub New(defaultCategory As String)
    Me.defaultCategory = defaultCategory
  End Sub
  Public Sub ShowError(text As String)
    EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMessageError, defaultCategory, text)
  End Sub
  ''' <summary>
  ''' Shared overloads need no instance and take the category on each call instead of using the
  ''' stored default.
  ''' </summary>
  Public Shared Sub ShowError(text As String, category As String)
    EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMessageError, category, text)
  End Sub
  Public Sub ShowInfo(text As String)
    EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMessageInfo, defaultCategory, text)
  End Sub
  Public Shared Sub ShowInfo(text As String, category As String)
    EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMessageInfo, category, text)
  End Sub
  Public Sub ShowWarning(text As String)
    EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMessageWarning, defaultCategory, text)
  End Sub
  Public Shared Sub ShowWarning(text As String, category As String)
    EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMessageWarning, category, text)
  End Sub
End Class
Partial Public NotInheritable Class EspritAnnexManager
  Inherits EspritManager
  ''' <summary>
  ''' The single instance handed out by GetEspritAnnexManager.
  ''' </summary>
  Private Shared _EspritAnnexManager As EspritAnnexManager
  ''' <summary>
  ''' CL code under which an operation's original key is also written as an integer technology
  ''' parameter.
  ''' </summary>
  Private Const originalKeyCLCode As Integer = 4003
  ''' <summary>
  ''' Name of the document-level property group that holds, for each tracked type, the time written
  ''' at the last save.
  ''' </summary>
  Private Const originalKeysLastRecordedPropertiesName As String = "CallaNia_OriginalKeysLastRecorded"
  Private Shared _OriginalKeysLastRecorded As EspritProperties.CustomProperties
  ''' <summary>
  ''' Finds the group by name in the document's custom properties, or creates it if absent. The
  ''' cache is cleared on every document open and close, so it is rebuilt from the current document.
  ''' </summary>
  Private Shared ReadOnly Property OriginalKeysLastRecorded As EspritProperties.CustomProperties
    Get
      If _OriginalKeysLastRecorded Is Nothing Then
        If CustomPropertyUtilities.HasCustomProperties(EspritManager.DocumentCustomProperties,
                                                       originalKeysLastRecordedPropertiesName,
                                                       _OriginalKeysLastRecorded) = False Then
          _OriginalKeysLastRecorded =
            CustomPropertyUtilities.AddCustomProperties(EspritManager.DocumentCustomProperties,
                                                        originalKeysLastRecordedPropertiesName,
                                                        False,
                                                        True,
                                                        Nothing,
                                                        Nothing)
        End If
      End If
      Return _OriginalKeysLastRecorded
    End Get
  End Property
  Private Shared _SelectionsManager As SelectionsManager
  ''' <summary>
  ''' Set when a document opens and cleared when it closes, so it is Nothing between documents.
  ''' </summary>
  Public Shared ReadOnly Property SelectionsManager As SelectionsManager
    Get
      Return _SelectionsManager
    End Get
  End Property
  Private Shared _STL_Models As STL_Models
  ''' <summary>
  ''' Built on first read from the whole graphics collection. It stays Nothing when there is no
  ''' graphics collection, so callers must allow for Nothing.
  ''' </summary>
  Public Shared ReadOnly Property STL_Models As STL_Models
    Get
      If _STL_Models Is Nothing = True Then
        InitializeSTL_Models()
      End If
      Return _STL_Models
    End Get
  End Property
  ''' <summary>
  ''' Runs once before the class is first used, so these two handlers are attached only once however
  ''' often GetEspritAnnexManager is called.
  ''' </summary>
  Shared Sub New()
    AddHandler EspritManager.BeforeDocumentClose, AddressOf BeforeDocumentCloseHandler
    AddHandler EspritManager.InitializeDocument, AddressOf InitializeDocumentHandler
  End Sub
  Private Sub New(espritApplication As Esprit.Application)
    MyBase.New(EspritManager.GetEspritManager(espritApplication))
  End Sub
  ''' <summary>
  ''' Lazy singleton: once an instance exists, later calls ignore the argument and return that first
  ''' instance.
  ''' </summary>
  Public Shared Function GetEspritAnnexManager(espritApplication As Esprit.Application) As EspritAnnexManager
    If _EspritAnnexManager Is Nothing = True Then
      _EspritAnnexManager = New EspritAnnexManager(espritApplication)
    End If
    Return _EspritAnnexManager
  End Function
  ''' <summary>
  ''' A document has opened: its saves, creations and deletions are followed, its selections get
  ''' a manager, and the original keys of its operations and solids are recorded.
  ''' </summary>
  Private Shared Sub InitializeDocumentHandler(fileName As String)
    ' Caches are cleared before RecordOriginalKeys runs, so the lazy property reads the newly
    ' opened document's group and not the previous one.
    _OriginalKeysLastRecorded = Nothing
    _STL_Models = Nothing
    AddHandler EspritManager.Document.BeforeDocumentSave, AddressOf Document_BeforeDocumentSave
    AddHandler EspritManager.GraphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
    AddHandler EspritManager.GraphicsCollection.OnDelete, AddressOf GraphicsCollection_OnDelete
    _SelectionsManager = New SelectionsManager(EspritManager.Document)
    RecordOriginalKeys()
  End Sub
  ''' <summary>
  ''' The document is closing: its events are no longer followed and what was kept of it goes.
  ''' </summary>
  Private Shared Sub BeforeDocumentCloseHandler()
    ' Handlers are detached only while a document still exists, but the cached state is cleared in
    ' every case.
    If EspritManager.Document IsNot Nothing Then
      RemoveHandler EspritManager.Document.BeforeDocumentSave, AddressOf Document_BeforeDocumentSave
      RemoveHandler EspritManager.GraphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
      RemoveHandler EspritManager.GraphicsCollection.OnDelete, AddressOf GraphicsCollection_OnDelete
    End If
    _SelectionsManager = Nothing
    _OriginalKeysLastRecorded = Nothing
    _STL_Models = Nothing
  End Sub
  Protected Friend Shared Sub FinalReleaseComObjects()
    ' Releases the cached COM property group first, then lets the base class release its own
    ' objects.
    If _OriginalKeysLastRecorded Is Nothing = False Then
      If System.Runtime.InteropServices.Marshal.IsComObject(_OriginalKeysLastRecorded) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(_OriginalKeysLastRecorded)
    End If
    EspritManager.FinalReleaseComObjects()
  End Sub
  Private Shared Sub Document_BeforeDocumentSave()
    Dim now As String

    ' The timestamp is written with the invariant culture because OriginalKeysNeedRecording parses
    ' it back with the same culture, whatever the machine's locale.
    now = Microsoft.VisualBasic.Now.ToString(System.Globalization.CultureInfo.InvariantCulture)
    ' The same timestamp is stored under each tracked enum member name, for example
    ' "espPartOperation" and "espSolid".
    For Each graphicObjectType As EspritConstants.espGraphicObjectType In typesTracked
      CustomPropertyUtilities.AddCustomString(OriginalKeysLastRecorded,
                                              graphicObjectType.ToString,
                                              now,
                                              False,
                                              True,
                                              Nothing,
                                              Nothing)
    Next
  End Sub
  ''' <summary>
  ''' Only these types receive original keys; STL models are tracked separately in _STL_Models.
  ''' </summary>
  Private Shared ReadOnly typesTracked() As EspritConstants.espGraphicObjectType =
    {EspritConstants.espGraphicObjectType.espPartOperation,
     EspritConstants.espGraphicObjectType.espSolid}
  Private Shared Sub GraphicsCollection_OnCreate(graphicsArray As Object)
    Dim espritGraphicsArray As Esprit.GraphicsArray

    espritGraphicsArray = CType(graphicsArray, Esprit.GraphicsArray)
    ' The list is updated only after it has been built. Until then, its first read builds it from
    ' the full collection, and that build includes these new objects.
    If _STL_Models Is Nothing = False Then
      AddSTL_Models(espritGraphicsArray)
    End If
    ' New operations and solids are stamped straight away, with no timestamp check.
    RecordOriginalKeys(espritGraphicsArray)
  End Sub
  Private Shared Sub GraphicsCollection_OnDelete(graphicsArray As Object)
    Dim espritGraphicsArray As Esprit.GraphicsArray

    espritGraphicsArray = CType(graphicsArray, Esprit.GraphicsArray)
    If _STL_Models Is Nothing = False Then
      RemoveSTL_Models(espritGraphicsArray)
    End If
  End Sub
  Private Shared Sub AddSTL_Models(graphicsArray As Esprit.GraphicsArray)
    With graphicsArray
      ' GraphicsArray items are 1-based, so the loop runs from 1 through Count.
      For index As Integer = 1 To .Count
        Dim stlModel As Esprit.STL_Model

        stlModel = Nothing
        If GraphicObjectUtilities.IsSTL_Model(.Item(index), stlModel) = True Then
          _STL_Models.Add(stlModel)
        End If
      Next
    End With
  End Sub
  Private Shared Sub InitializeSTL_Models()
    If EspritManager.GraphicsCollection Is Nothing = False Then
      _STL_Models = New STL_Models
      With _STL_Models
        For Each espritGraphicsObject As Esprit.GraphicObject In EspritManager.GraphicsCollection
          If espritGraphicsObject.GraphicObjectType = EspritConstants.espGraphicObjectType.espSTL_Model Then
            .Add(CType(espritGraphicsObject, Esprit.STL_Model))
          End If
        Next
      End With
    End If
  End Sub
  ''' <summary>
  ''' Returns True when no timestamp exists for the type. If reading or comparing the stored value
  ''' throws, it returns False, and recording is skipped.
  ''' </summary>
  Private Shared Function OriginalKeysNeedRecording(forType As EspritConstants.espGraphicObjectType) As Boolean
    Dim lastSaved As EspritProperties.CustomProperty

    lastSaved = Nothing
    If CustomPropertyUtilities.HasCustomString(OriginalKeysLastRecorded,
                                               forType.ToString,
                                               lastSaved) = False Then
      Return True
    End If
    Try
      ' Recording is needed when the document's last-saved time is a positive number of minutes
      ' after the stored time. A stamp several minutes earlier gives True; an equal or later stamp
      ' gives zero or less and returns False. Because the save handler writes the stamp just
      ' before saving, a document last saved by this add-in normally gives False.
      Return DateDiff(DateInterval.Minute,
                      Date.Parse(CStr(lastSaved.Value), System.Globalization.CultureInfo.InvariantCulture),
                      CType(EspritManager.Document.DocumentProperties.DateLastSaved, Date)) > 0
    Catch ex As System.Exception
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Only the first stamp is kept: an existing OriginalKey property is left untouched, so it holds
  ''' the key the operation had when it was first recorded.
  ''' </summary>
  Private Shared Sub RecordOriginalKeyToOperation(operation As Esprit.PartOperation)
    With operation
      Dim customProperties As EspritProperties.CustomProperties
      Dim originalKey As EspritProperties.CustomProperty

      customProperties = CType(.CustomProperties, EspritProperties.CustomProperties)
      originalKey = Nothing
      If CustomPropertyUtilities.HasCustomString(customProperties,
                                                 "OriginalKey",
                                                 originalKey) = False Then
        CustomPropertyUtilities.AddCustomString(customProperties,
                                                "OriginalKey",
                                                .Key,
                                                True,
                                                False,
                                                Nothing,
                                                Nothing)
        ' The key also goes into the operation's technology as an integer CL code, next to the
        ' custom string.
        TechnologyParameterUtilities.AddIntegerCLCode(CType(.Technology, EspritTechnology.Technology),
                                                      originalKeyCLCode,
                                                      "OriginalKey").Value = CInt(.Key)
      End If
    End With
  End Sub
  ''' <summary>
  ''' Same as RecordOriginalKeyToOperation, but without the technology parameter, for any graphic
  ''' object such as a solid.
  ''' </summary>
  Private Shared Sub RecordOriginalKey(graphicObject As Esprit.IGraphicObject)
    With graphicObject
      Dim customProperties As EspritProperties.CustomProperties
      Dim originalKey As EspritProperties.CustomProperty

      customProperties = CType(.CustomProperties, EspritProperties.CustomProperties)
      originalKey = Nothing
      If CustomPropertyUtilities.HasCustomString(customProperties,
                                                 "OriginalKey",
                                                 originalKey) = False Then
        CustomPropertyUtilities.AddCustomString(customProperties,
                                                "OriginalKey",
                                                .Key,
                                                True,
                                                False,
                                                Nothing,
                                                Nothing)
      End If
    End With
  End Sub
  ''' <summary>
  ''' Each type is checked on its own, so operations can be stamped while solids are skipped, and
  ''' the other way round.
  ''' </summary>
  Private Shared Sub RecordOriginalKeys()
    With EspritManager.Document
      If OriginalKeysNeedRecording(EspritConstants.espGraphicObjectType.espPartOperation) = True Then
        For Each operation As Esprit.PartOperation In .PartOperations
          RecordOriginalKeyToOperation(operation)
        Next
      End If
      If OriginalKeysNeedRecording(EspritConstants.espGraphicObjectType.espSolid) = True Then
        For Each solid As Esprit.Solid In .Solids
          RecordOriginalKey(solid)
        Next
      End If
    End With
  End Sub
  Private Shared Sub RecordOriginalKeys(graphicsArray As Esprit.GraphicsArray)
    With graphicsArray
      For index As Integer = 1 To .Count
        Dim graphicObject As Esprit.IGraphicObject

        graphicObject = .Item(index)
        ' Objects of other types in the array are ignored. An operation is stamped only if the
        ' cast to PartOperation succeeds.
        Select Case graphicObject.GraphicObjectType
          Case EspritConstants.espGraphicObjectType.espPartOperation
            Dim operation As Esprit.PartOperation

            operation = TryCast(graphicObject, Esprit.PartOperation)
            If operation Is Nothing = False Then
              RecordOriginalKeyToOperation(operation)
            End If

          Case EspritConstants.espGraphicObjectType.espSolid
            RecordOriginalKey(graphicObject)

        End Select
      Next
    End With
  End Sub
  ''' <summary>
  ''' Each STL model is removed from the list by its Key, so the list's keys must match the graphic
  ''' objects' keys.
  ''' </summary>
  Private Shared Sub RemoveSTL_Models(graphicsArray As Esprit.GraphicsArray)
    With graphicsArray
      For index As Integer = 1 To .Count
        With .Item(index)
          If .GraphicObjectType = EspritConstants.espGraphicObjectType.espSTL_Model Then
            _STL_Models.RemoveKey(.Key)
          End If
        End With
      Next
    End With
  End Sub
End Class
