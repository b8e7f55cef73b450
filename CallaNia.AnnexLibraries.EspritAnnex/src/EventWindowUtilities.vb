''' <summary>
''' Posts error, information and warning messages to Esprit's event window through
''' EspritManager.EventWindow. Each message kind has a one-argument overload that uses a shared
''' default category and a two-argument overload that takes the category from the caller. The
''' defaults start from the library's resource strings but are settable shared properties. Changing
''' one therefore affects every later one-argument call for that message kind.
''' </summary>
Public Class EventWindowUtilities
    Public Shared Property DefaultErrorCategory As String = My.Resources.EventWindowDefaultCategoryError
    Public Shared Property DefaultInformationCategory As String = My.Resources.EventWindowDefaultCategoryInformation
    Public Shared Property DefaultWarningCategory As String = My.Resources.EventWindowDefaultCategoryWarning

    Public Shared Sub ShowError(text As String)
        EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMTError, EventWindowUtilities.DefaultErrorCategory, text)
    End Sub
    Public Shared Sub ShowError(text As String, category As String)
        EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMTError, category, text)
    End Sub

    Public Shared Sub ShowMessage(text As String)
        EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMTInformation, EventWindowUtilities.DefaultInformationCategory, text)
    End Sub
    Public Shared Sub ShowMessage(text As String, category As String)
        EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMTInformation, category, text)
    End Sub

    Public Shared Sub ShowWarning(text As String)
        EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMTWarning, EventWindowUtilities.DefaultWarningCategory, text)
    End Sub
    Public Shared Sub ShowWarning(text As String, category As String)
        EspritManager.EventWindow.AddMessage(EspritConstants.espMessageType.espMTWarning, category, text)
    End Sub
End Class
