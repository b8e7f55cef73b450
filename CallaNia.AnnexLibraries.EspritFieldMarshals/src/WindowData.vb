' Serializable snapshot of an Esprit window's caption, bounds, handle, view and state. AssignFrom
' reads a live window into the fields, and CopyTo writes them back and applies the view through
' WindowUtilities. The restored window may have a new handle, so CopyTo records the old one and
' HandleMatches can still recognise the window by either handle.
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritGeometryBase
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritConstants

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class WindowData
    Inherits SerializableDataWrapper(Of Esprit.IWindow, WindowData)
    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(window As Esprit.IWindow)
        AssignFrom(window)
    End Sub
    ''' <summary>
    ''' Set by both AssignFrom and CopyTo; it is not serialized.
    ''' </summary>
    Public Assigned As Boolean
    <DataMember> Public Caption As String
    <DataMember> Public Height As Integer
    <DataMember> Public HWND As Integer
    ''' <summary>
    ''' The saved handle from before CopyTo adopted the target window's handle. It stays unset if
    ''' the handles already matched, and it is not serialized.
    ''' </summary>
    Private _OriginalHWND As Integer?
    <DataMember> Public Left As Integer
    <DataMember> Public Top As Integer
    <DataMember> Public ViewCenter As ComPointData
    <DataMember> Public ViewMatrix As ComMatrixData
    <DataMember> Public ViewMode As EspritConstants.espViewModeType
    <DataMember> Public ViewScale As Double
    <DataMember> Public Visible As Boolean
    <DataMember> Public Width As Integer
    <DataMember> Public WindowState As EspritConstants.espWindowState
    Public Overrides Sub AssignFrom(window As Esprit.IWindow)
        Assigned = True
        With window
            Caption = .Caption
            Height = .Height
            HWND = .HWND
            Left = .Left
            Top = .Top
            ViewCenter = New ComPointData(.ViewCenter, Nothing)
            ViewMatrix = New ComMatrixData(.ViewMatrix)
            ViewMode = .ViewMode
            ViewScale = .ViewScale
            Visible = .Visible
            Width = .Width
            WindowState = .WindowState
        End With
    End Sub
    Public Overrides Sub CopyTo(ByRef window As Esprit.IWindow)
        Assigned = True
        With window
            ' Captions containing .esp or .est, in any case, are not written back.
            If Caption.IndexOf(".esp", StringComparison.OrdinalIgnoreCase) < 0 AndAlso Caption.IndexOf(".est", StringComparison.OrdinalIgnoreCase) < 0 Then
                .Caption = Caption
            End If
            .Height = Height
            ' Adopts the live handle and keeps the saved one, so later HandleMatches calls accept
            ' both.
            If HWND <> .HWND Then
                _OriginalHWND = HWND
                HWND = .HWND
            End If
            .Left = Left
            .Top = Top
            .ViewMode = ViewMode
            .Visible = Visible
            .Width = Width
            .WindowState = WindowState
            ' The view is applied last, after size, position and state, using fresh objects built
            ' from the stored center and matrix.
            WindowUtilities.SetView(window, ViewCenter.CopyToNew, ViewMatrix.CopyToNew, ViewScale)
        End With
    End Sub
    Public Function HandleMatches(window As Esprit.IWindow) As Boolean
        If HWND <> window.HWND Then
            ' For a different handle, only a match with the saved pre-restore handle counts; when
            ' none is saved, the empty Nullable's Equals returns False.
            Return OriginalHWND.Equals(window.HWND)
        End If
        Return True
    End Function
    Public ReadOnly Property OriginalHWND() As Integer?
        Get
            Return _OriginalHWND
        End Get
    End Property
End Class
