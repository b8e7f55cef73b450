' Records a compared file's path, name and parent folder, derived from the path at construction,
' together with a line count that the caller supplies rather than one read from the file.
Imports System.IO
Public Class TextFileInfo
    <DisplayNameResource("FileName", False)>
    Public ReadOnly Property FileName As String
    <DisplayNameResource("LineCount", False)>
    Public ReadOnly Property LineCount As Integer
    Public ReadOnly Property Folder As String
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Path As String

    Sub New(path As String, lineCount As Integer)
        Me.Path = path
        Me.FileName = IO.Path.GetFileName(path)
        Me.Folder = Directory.GetParent(path).FullName
        Me.LineCount = lineCount
    End Sub

End Class
