' Captures and restores the layout of the Esprit document windows. GetWindowsData wraps each open
' window in a WindowData. RestoreWindows matches saved entries to open windows by handle, closes
' unmatched windows, and lets window 1 take a spare entry. It then opens new windows for
' unassigned entries and reactivates the saved active window.
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports Esprit

<DataContract(Namespace:="http://www.callania.com/xmlns")>
<KnownType(GetType(WindowData))>
<KnownType(GetType(WindowsData))>
Public Class WindowsDataUtilities

    Public Shared Function GetWindowsData() As List(Of WindowData)
        Dim data As New List(Of WindowData)
        For Each window As Window In EspritManager.Windows
            data.Add(New WindowData(window))
        Next window

        Return data
    End Function

    ''' <summary>
    ''' Applies the first saved entry whose handle matches to the window. True means the caller
    ''' keeps that window.
    ''' </summary>
    Private Shared Function FindWindowData(ByVal windowsData As List(Of WindowData), ByVal window As Esprit.IWindow) As Boolean
        Dim i = windowsData.Find(Function(item) item.HandleMatches(window))

        If i IsNot Nothing Then
            i.CopyTo(window)
            Return True
        End If

        Return False
    End Function

    Public Shared Sub RestoreWindows(ByVal windowsData As WindowsData)
        RestoreWindows(windowsData.Items, windowsData.ActiveWindowHWND)
    End Sub

    Public Shared Sub RestoreWindows(ByVal windowsData As List(Of WindowData), ByVal activeWindowHandle As Integer?)
        ' Clearing Assigned first lets the later Find and FindAll calls pick out entries not yet
        ' applied in this pass.
        windowsData.ForEach(Sub(item)
                                item.Assigned = False
                            End Sub)

        With EspritManager.Windows
            Dim w1 As IWindow = .Item(1)
            ' Remove all docked windows but 1, because you can't remove
            ' the last window. 
            .Document.SuspendRedraw()
            Try
                ' Walking down from Count to 2 means removing index i does not shift windows still
                ' to visit.
                For i = .Count To 2 Step -1
                    If Not FindWindowData(windowsData, .Item(i)) Then
                        .Remove(i)
                    End If
                Next i

                If Not FindWindowData(windowsData, w1) Then
                    ' If window 1 has no handle match, it takes the first unassigned entry, if one
                    ' remains.
                    Dim firstFree = windowsData.Find(Function(item) Not item.Assigned)
                    If firstFree IsNot Nothing Then firstFree.CopyTo(w1)
                End If

                windowsData.FindAll(Function(item) Not item.Assigned).
                            ForEach(Sub(item)
                                        item.CopyTo(.Add(item.Caption))
                                    End Sub)
            Finally
                ' Redraw resumes in Finally, so an exception while matching or adding windows does
                ' not leave drawing suspended.
                .Document.ResumeRedraw()
            End Try

            If activeWindowHandle.HasValue Then
                ' The active window is looked up by HWND after the rebuild. If no window matches,
                ' the active window stays unchanged.
                Dim activeWindow As Window = .Cast(Of Window).ToList.Find(Function(item) item.HWND = activeWindowHandle.Value)

                If activeWindow IsNot Nothing Then
                    .ActiveWindow = activeWindow
                End If
            End If

        End With
    End Sub

End Class
