' Ties an Esprit add-in to its compiled HTML help (.chm) file and routes the add-in's help
' requests and message boxes through it. The constructor reads the add-in's friendly name,
' assembly folder and resources culture once, resolves the help file name and path, and stores the
' main topic; later calls only read this state. The ShowHelp and ShowHelpAt overloads open the
' file through Help.ShowHelp, owned either by a given control or by a hidden, screen-centred form
' that is disposed right after the call. The ShowError, ShowMessage and ShowWarning overloads
' differ mainly in icon and in which defaults they fill in, and they hand the text, a caption, the
' help file path and a topic built by GetTopicPath to HelpUtilities.ShowMessageBox. Retry and
' AskRetryResult are layered on top of ShowMessage.
Option Explicit On
Option Strict On
Option Infer Off


Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports EspritAddInAssistant
Imports EspritComBase

''' <summary>
''' Implements an helper which facilitates help-on-line development, provide also methods to link the dialogs' controls to
''' help.
''' </summary>
''' <remarks></remarks>
Public Class HelpManager

   ''' <summary>
   ''' The AddIn Name as known by the Esprit framework (connected with REGASM). See EspritAddInAttribute.
   ''' </summary>
   ''' <remarks></remarks>
   Private Readonly FriendlyName As String

   ''' <summary>Name of the main topic in the help file.</summary>
   Private Readonly MainBookmark As String

   ''' <summary>
   ''' File name after the constructor's extension rule; set once there and exposed through
   ''' HelpFileName.
   ''' </summary>
   Private _HelpFileName As String
   ''' <summary>
   ''' Result of HelpUtilities.BuildHelpFilePath; a blank value makes the ShowHelp and ShowHelpAt
   ''' overloads skip showing help, while the message box overloads still pass it on as is.
   ''' </summary>
   Private _HelpFilePath As String
   ''' <summary>
   ''' Main topic exactly as passed in, possibly Nothing; ShowHelpAt reads it through the property,
   ''' while GetTopicPath relies on the MainBookmark copy taken in the constructor.
   ''' </summary>
   Private _HelpFileMainTopic As String

   ''' <summary>
   ''' connectingAddIn must implement IEspritAddIn, otherwise DirectCast throws
   ''' InvalidCastException; Nothing gets past the cast but fails on the first member access. The
   ''' help file is looked for next to the assembly that defines the add-in's runtime type, not the
   ''' assembly that calls this constructor.
   ''' </summary>
   Public Sub New(ByVal connectingAddIn As Object, Optional ByVal helpFileMainTopic As String = Nothing, Optional ByVal helpFileName As String = Nothing)

      'Gets the necessary parameters from the AddIn.
      Dim thisAddIn As IEspritAddIn = DirectCast(connectingAddIn, IEspritAddIn)
      Me.FriendlyName = thisAddIn.FriendlyName
      Dim currentAssembly As Assembly = System.Reflection.Assembly.GetAssembly(thisAddIn.GetType())
      Dim assemblyFolder As String = Path.GetDirectoryName(currentAssembly.Location)

      'Gets the Help file of the current Module-Assembly.
      Me._HelpFileMainTopic = helpFileMainTopic

      ' Built once here. When no main topic is given, Nothing concatenates as an empty string, so
      ' MainBookmark is just "#" and GetTopicPath("btnOk") yields "#btnOk".
      Me.MainBookmark = Me._HelpFileMainTopic & "#"


      ' A name that is Nothing, empty or whitespace falls back to the assembly's simple name.
      If Not String.IsNullOrWhiteSpace(helpFileName) Then

         ' Only a name without any extension gets ".chm": "Guide" becomes "Guide.chm", while
         ' "Guide.htm" is kept as given.
         If Not Path.HasExtension(helpFileName) Then helpFileName += ".chm"
         Me._HelpFileName = helpFileName

      Else

         ' ".chm" is appended unconditionally here, so a dotted assembly name such as "My.Tools"
         ' becomes "My.Tools.chm" instead of being taken as already having the extension "Tools".
         Me._HelpFileName = currentAssembly.GetName().Name & ".chm"

      End If

      If Not Path.HasExtension(Me._HelpFileName) Then
         Me._HelpFileName &= ".chm"
      End If


      ' The final path comes from HelpUtilities.BuildHelpFilePath, given the assembly folder, the
      ' chosen file name and the add-in's ResourcesCulture. Whatever it returns, blank included,
      ' is what the help methods test before showing anything.
      Me._HelpFilePath = UtilityAnnex.HelpUtilities.BuildHelpFilePath(assemblyFolder, Me._HelpFileName, thisAddIn.ResourcesCulture)

   End Sub

   ''' <summary>
   ''' Turns a topic into the string passed to ShowMessageBox. A topic that already holds "#" counts
   ''' as a full topic path; anything else counts as a bookmark inside the main topic. With main
   ''' topic "Main.htm", "btnOk" gives "Main.htm#btnOk", and "Other.htm#top" is returned unchanged.
   ''' helpTopic must not be Nothing, since Contains is called on it; the owner-based overloads
   ''' ensure this by putting owner.Name in place of a blank topic.
   ''' </summary>
   Private Function GetTopicPath(ByVal helpTopic As String) As String

      If helpTopic.Contains("#") Then
         Return helpTopic

      Else
         ' Uses the field captured at construction, so overriding HelpFileMainTopic changes the
         ' paths built by ShowHelpAt but not those built here.
         Return Me.MainBookmark & helpTopic
      End If

   End Function


   ''' <summary>The name of the help file managed by this class (eventually localized).</summary>
   Public Overridable ReadOnly Property HelpFileName As String
      Get
         Return Me._HelpFileName
      End Get
   End Property

   ''' <summary>The full path of the help file managed by this class (eventually localized).</summary>
   Public Overridable ReadOnly Property HelpFilePath As String
      Get
         ' Overridable, and every help and message call reads this property rather than the field,
         ' so a derived class can point all of them at another file.
         Return Me._HelpFilePath
      End Get
   End Property


   ''' <summary>The topic/bookmark used as main entry point in the help file.</summary>
   Public Overridable ReadOnly Property HelpFileMainTopic As String
      Get
         Return Me._HelpFileMainTopic
      End Get
   End Property


   ''' <summary>
   ''' Opens the help file at its table of contents. Returns False only when no path was resolved;
   ''' True means Help.ShowHelp was called, not that the file exists or actually opened.
   ''' </summary>
   Public Overridable Function ShowHelp() As Boolean
      If String.IsNullOrWhiteSpace(Me.HelpFilePath) Then
         Return False
      Else

         ' The hidden form exists only to own the help window and is disposed as soon as
         ' Help.ShowHelp returns.
         Using f As Form = UtilityAnnex.FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
            Help.ShowHelp(f, Me.HelpFilePath, HelpNavigator.TableOfContents)
         End Using
         Return True
      End If
   End Function

   ''' <summary>
   ''' Displays the main topic of the current assembly's help file, passing the control's name as bookmark.
   ''' </summary>
   ''' <param name="parent">The parent/owner for the help dialog.</param>
   ''' <remarks></remarks>
   Public Sub ShowHelp(ByVal parent As Control)
      ' The control's name becomes the bookmark inside the main topic. A button named "btnApply"
      ' with main topic "Main.htm" opens "Main.htm#btnApply".
      Me.ShowHelpAt(parent, parent.Name)
   End Sub

   ''' <summary>
   ''' Displays the main topic of the current assembly's help file.
   ''' </summary>
   ''' <param name="parent">The parent/owner for the help dialog.</param>
   ''' <param name="topic">The name of the bookmark.</param>
   ''' <remarks></remarks>
   Public Sub ShowHelp(ByVal parent As Control, ByVal topic As String)

      ' Unlike ShowHelpAt and GetTopicPath, this overload passes topic to Help.ShowHelp exactly as
      ' given, with no main topic or "#" added.
      If Not String.IsNullOrWhiteSpace(Me.HelpFilePath) Then

         Help.ShowHelp(parent, Me.HelpFilePath, HelpNavigator.Topic, topic)
      End If
   End Sub

   ''' <summary>
   ''' Displays the main topic of the current assembly's help file.
   ''' <exclamation/><para>When calling this method the help window is created with a form exclusively dedicated to that purpose,
   '''   raising the possibility of its modal behavior in respect of the application window.</para>
   ''' </summary>
   ''' <param name="topic">The name of the bookmark.</param>
   ''' <remarks></remarks>
   Public Sub ShowHelp(ByVal topic As String)

      ' Same raw topic handling as the overload above, but the window is owned by a hidden form
      ' instead of a control supplied by the caller.
      If Not String.IsNullOrWhiteSpace(Me.HelpFilePath) Then

         Using f As Form = UtilityAnnex.FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)
            Help.ShowHelp(f, Me.HelpFilePath, HelpNavigator.Topic, topic)
         End Using
      End If
   End Sub

   ''' <summary>
   ''' Displays the main topic of the current assembly's help file, with a hidden form as parent.
   ''' </summary>
   ''' <param name="bookmark">The name of the bookmark.</param>
   ''' <param name="topicPath">The path/name of the topic. If not defined the assembly's main topic will be used.</param>
   ''' <remarks></remarks>
   Public Sub ShowHelpAt(ByVal bookmark As String, Optional ByVal topicPath As String = Nothing)

      ' Builds topicPath & "#" & bookmark, using the main topic when topicPath is Nothing.
      If Not String.IsNullOrWhiteSpace(Me.HelpFilePath) Then

         Using f As Form = UtilityAnnex.FormUtilities.GetHiddenForm(FormStartPosition.CenterScreen)

            ' If replaces only Nothing. An empty topicPath, or a missing main topic, therefore
            ' gives "#bookmark". A "#" is added even when bookmark already contains one, which
            ' differs from GetTopicPath.
            Help.ShowHelp(f, Me.HelpFilePath, HelpNavigator.Topic,
                             (If(topicPath, HelpFileMainTopic) & "#" & bookmark))
         End Using
      End If

   End Sub

   ''' <summary>
   ''' Displays the main topic of the current assembly's help file.
   ''' </summary>
   ''' <param name="parent">The parent/owner for the help dialog.</param>
   ''' <param name="bookmark">The name of the bookmark.</param>
   ''' <param name="topicPath">The path/name of the topic. If not defined the assembly's main topic will be used.</param>
   ''' <remarks></remarks>
   Public Sub ShowHelpAt(ByVal parent As Control, ByVal bookmark As String, Optional ByVal topicPath As String = Nothing)

      ' Same topic construction as the ShowHelpAt overload above, but the help window is owned by
      ' parent.
      If Not String.IsNullOrWhiteSpace(Me.HelpFilePath) Then

         Help.ShowHelp(parent, Me.HelpFilePath, HelpNavigator.Topic,
                       (If(topicPath, Me.HelpFileMainTopic) & "#" & bookmark))
      End If

   End Sub

   ''' <summary>
   ''' Message box captioned with the add-in's friendly name, showing Retry/Cancel buttons by
   ''' default; the dialog result is returned unchanged.
   ''' </summary>
   Public Function AskRetryResult(ByVal message As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.RetryCancel,
                                  Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult

      ' With these argument types this binds to ShowMessage(message, helpTopic, buttons, icon).
      ' FriendlyName therefore travels as the help topic and resolves to MainBookmark &
      ' FriendlyName, while the caption is filled in by that overload.
      Return Me.ShowMessage(message, Me.FriendlyName, buttons, icon)
   End Function

   Public Function AskRetryResult(ByVal message As String, ByVal helpTopic As String,
                                  Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.RetryCancel,
                                  Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult

      ' Binds to ShowMessage(message, caption, helpTopic, buttons, icon), so here FriendlyName is
      ' the caption and helpTopic goes through GetTopicPath.
      Return Me.ShowMessage(message, Me.FriendlyName, helpTopic, buttons, icon)
   End Function

   ''' <summary>
   ''' True only when the user picks Retry. If the caller passes buttons without a Retry button,
   ''' such as OKCancel, the result is always False.
   ''' </summary>
   Public Function Retry(ByVal message As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.RetryCancel,
                         Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As Boolean

      Return Me.AskRetryResult(message, buttons, icon) = DialogResult.Retry
   End Function

   ''' <summary>
   ''' Same Retry test, with the topic supplied by the caller instead of FriendlyName.
   ''' </summary>
   Public Function Retry(ByVal message As String, ByVal helpTopic As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.RetryCancel,
                         Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As Boolean

      Return Me.AskRetryResult(message, helpTopic, buttons, icon) = DialogResult.Retry
   End Function

   ''' <summary>
   ''' Error box owned by owner and captioned with the friendly name, whose help topic is the
   ''' owner's name run through GetTopicPath; owner must not be Nothing.
   ''' </summary>
   Public Function ShowError(ByVal owner As Control, ByVal errorMessage As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, errorMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(owner.Name), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' A blank caption is replaced by FriendlyName and a blank helpTopic by owner.Name, so
   ''' whitespace-only values count as not given. A topic such as "Page.htm#sec" passes through
   ''' GetTopicPath unchanged.
   ''' </summary>
   Public Function ShowError(ByVal owner As Control, ByVal errorMessage As String, ByVal caption As String, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, errorMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Same defaults as the overload above, with buttons chosen by the caller; the icon stays Error
   ''' and the first button stays the default.
   ''' </summary>
   Public Function ShowError(ByVal owner As Control, ByVal errorMessage As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, errorMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Caption is always FriendlyName here; only the topic falls back to owner.Name.
   ''' </summary>
   Public Function ShowError(ByVal owner As Control, ByVal errorMessage As String, ByVal buttons As MessageBoxButtons, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, errorMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Without an owner, EspritManager.ApplicationWindow is passed as owner. The caption is used as
   ''' given, with no FriendlyName fallback, and helpTopic must not be Nothing because no owner name
   ''' can stand in for it.
   ''' </summary>
   Public Function ShowError(ByVal errorMessage As String, ByVal caption As String, ByVal helpTopic As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, errorMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Same as the overload above, with the buttons chosen by the caller.
   ''' </summary>
   Public Function ShowError(ByVal errorMessage As String, ByVal caption As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, errorMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Caption is always FriendlyName; helpTopic still must not be Nothing.
   ''' </summary>
   Public Function ShowError(ByVal errorMessage As String, ByVal helpTopic As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, errorMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowError(ByVal errorMessage As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, errorMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' The ShowMessage overloads mirror ShowError one for one, but use MessageBoxIcon.None unless
   ''' the overload lets the caller pick the icon.
   ''' </summary>
   Public Function ShowMessage(ByVal owner As Control, ByVal message As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, message, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(owner.Name), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Blank caption and blank topic fall back to FriendlyName and owner.Name, as in ShowError.
   ''' </summary>
   Public Function ShowMessage(ByVal owner As Control, ByVal message As String, ByVal caption As String, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, message, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowMessage(ByVal owner As Control, ByVal message As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, message, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Only owner-based overload here that takes both a caption and an icon; its defaults match the
   ''' others.
   ''' </summary>
   Public Function ShowMessage(ByVal owner As Control, ByVal message As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, message, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Caption fixed to FriendlyName, topic defaulted to owner.Name.
   ''' </summary>
   Public Function ShowMessage(ByVal owner As Control, ByVal message As String, ByVal buttons As MessageBoxButtons, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, message, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowMessage(ByVal owner As Control, ByVal message As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, message, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Caption is passed as given, blank included, unlike the ShowWarning overload with the same
   ''' parameters.
   ''' </summary>
   Public Function ShowMessage(ByVal message As String, ByVal caption As String, ByVal helpTopic As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, message, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowMessage(ByVal message As String, ByVal caption As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, message, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Target of AskRetryResult when a help topic is supplied.
   ''' </summary>
   Public Function ShowMessage(ByVal message As String, ByVal caption As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, message, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowMessage(ByVal message As String, ByVal helpTopic As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, message, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowMessage(ByVal message As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, message, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Target of AskRetryResult without a topic, which then arrives here with FriendlyName as
   ''' helpTopic.
   ''' </summary>
   Public Function ShowMessage(ByVal message As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, message, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, icon, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Warning boxes use MessageBoxIcon.Exclamation; the owner-based overloads apply the same
   ''' caption and topic defaults as ShowError.
   ''' </summary>
   Public Function ShowWarning(ByVal owner As Control, ByVal warningMessage As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, warningMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(owner.Name), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowWarning(ByVal owner As Control, ByVal warningMessage As String, ByVal caption As String, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, warningMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowWarning(ByVal owner As Control, ByVal warningMessage As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName
      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, warningMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowWarning(ByVal owner As Control, ByVal warningMessage As String, ByVal buttons As MessageBoxButtons, Optional ByVal helpTopic As String = Nothing) As DialogResult

      If String.IsNullOrWhiteSpace(helpTopic) Then helpTopic = owner.Name

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (owner, warningMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Unlike ShowError and ShowMessage with the same parameters, a blank caption here is replaced
   ''' by FriendlyName.
   ''' </summary>
   Public Function ShowWarning(ByVal warningMessage As String, ByVal caption As String, ByVal helpTopic As String) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, warningMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Same caption fallback as above, with the buttons chosen by the caller.
   ''' </summary>
   Public Function ShowWarning(ByVal warningMessage As String, ByVal caption As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons) As DialogResult

      If String.IsNullOrWhiteSpace(caption) Then caption = Me.FriendlyName

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, warningMessage, caption, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   Public Function ShowWarning(ByVal warningMessage As String, ByVal helpTopic As String) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, warningMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

   ''' <summary>
   ''' Caption fixed to FriendlyName, owner fixed to EspritManager.ApplicationWindow, and helpTopic
   ''' must not be Nothing.
   ''' </summary>
   Public Function ShowWarning(ByVal warningMessage As String, ByVal helpTopic As String, ByVal buttons As MessageBoxButtons) As DialogResult

      Return UtilityAnnex.HelpUtilities.ShowMessageBox _
             (EspritManager.ApplicationWindow, warningMessage, Me.FriendlyName, Me.HelpFilePath, Me.GetTopicPath(helpTopic), buttons, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
   End Function

End Class
