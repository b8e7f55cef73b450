' Serializable snapshot of Esprit's whole window set: the active window's caption and handle plus
' one WindowData per window. CopyTo makes the live set match the saved count and restores each
' window by position, while AppendTo adds the saved windows as new ones.
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class WindowsData
    Inherits SerializableDataWrapper(Of Esprit.IWindows, WindowsData)
    <DataMember>
    Public ActiveWindowCaption As String
    <DataMember>
    Public ActiveWindowHWND As Integer
    <DataMember>
    Public Items As List(Of WindowData)

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ByVal windows As Esprit.IWindows)
        AssignFrom(windows)
    End Sub

    Public Sub AppendTo(ByVal windows As Esprit.IWindows)
        ' All windows are un-maximized before the new ones are added and sized.
        WindowUtilities.UnMaximizeAll()
        For Each dataSource In Items
            Dim instance As Esprit.IWindow = windows.Add("")
            dataSource.CopyTo(instance)
        Next
    End Sub

    Public Overrides Sub AssignFrom(ByVal windows As Esprit.IWindows)
        With windows.ActiveWindow
            ActiveWindowCaption = .Caption
            ActiveWindowHWND = .HWND
        End With
        Items = New List(Of WindowData)
        With Items
            For Each window As Esprit.Window In windows
                .Add(New WindowData(window))
            Next
        End With
    End Sub

    Public Overrides Sub CopyTo(ByRef windows As Esprit.IWindows)
        WindowUtilities.SetWindowsCount(Items.Count)
        ' Items is 0-based and windows.Item is 1-based, so saved item 0 fills window 1.
        For windowsIndex As Integer = 0 To Items.Count - 1
            Items.Item(windowsIndex).CopyTo(windows.Item(windowsIndex + 1))
        Next
        Dim activeWindow As Esprit.Window = Nothing
        ' The active window is found again by caption because handles can change on restore. Its
        ' handle is then read from whichever window ends up active.
        If WindowUtilities.TryGetWindow(ActiveWindowCaption, activeWindow) Then
            windows.ActiveWindow = activeWindow
        End If
        ActiveWindowHWND = windows.ActiveWindow.HWND
    End Sub
End Class
