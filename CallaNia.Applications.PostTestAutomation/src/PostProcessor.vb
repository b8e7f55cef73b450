Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.Applications.PostTestAutomation.CallaNia.InternalLibraries.ProgramAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

<DataContract(Namespace:="http://www.callania.com/xmlns")> _
Public Class PostProcessor

	Implements IPostTestElement

#Region "Properties"

	<DataMember(Order:=0), [ReadOnly](True), DisplayNameResource("PostFile", False)> _
	Public Property Name As String Implements IPostTestElement.Name
		Set(value As String)
			_Name = value
			' Compiled posts keep their extension in FriendlyName, while sources drop it. Example:
			' "mill.pst" stays "mill.pst", and "mill.asc" becomes "mill".
			If PathNameUtilities.HasExtension(_Name, PostCompilerUtilities.CompiledExtension) Then
				_FriendlyName = System.IO.Path.GetFileName(_Name)
			Else
				_FriendlyName = System.IO.Path.GetFileNameWithoutExtension(_Name)
			End If
		End Set
		Get
			Return _Name
		End Get
	End Property
	Private _Name As String

	Public ReadOnly Property FriendlyName As String
		Get
			Return _FriendlyName
		End Get
	End Property
	Private _FriendlyName As String

	Friend Property Path As String Implements IPostTestElement.Path
		Set(value As String)
			_Path = value
			' Reads the file header each time Path is set. Because Path is not serialized,
			' IsCompiled is False after deserialization until Path is assigned.
			_IsCompiled = PostCompilerUtilities.IsCompiledPost(_Path)
			' A precompiled file serves as its own compiled output.
			If _IsCompiled Then lastCompiledPath = _Path
		End Set
		Get
			Return _Path
		End Get
	End Property
	Private Property _Path As String

	<Browsable(False)> _
	Friend Property PostNumber As Integer

	<DataMember(Order:=1), DisplayNameResource("Enabled", False)> _
	Public Property Enabled As Boolean Implements IPostTestElement.Enabled

	Public ReadOnly Property IsCompiled As Boolean
		Get
			Return _IsCompiled
		End Get
	End Property
	Private _IsCompiled As Boolean

	''' <summary>
	''' Compiles the post if necessary and returns whether or not the operation was successful.
	''' </summary>
	Friend Function TryCompilePost(ByRef returnCompiledPath As String) As Boolean

		If _IsCompiled Then
			' Do not compile already compiled posts
			returnCompiledPath = _Path
			Return True
		End If

		Dim compiledPostWriteTime As Date = File.GetLastWriteTime(_Path)
		' lastWriteTimeAtCompilation starts as the default Date, so the first call always
		' compiles.
		If Date.Compare(compiledPostWriteTime, lastWriteTimeAtCompilation) = 0 Then
			' Post file has not changed, no need to recompile
			returnCompiledPath = lastCompiledPath
			Return True
		End If

		Dim returnCompilerOutput As String = Nothing
		Dim result As PostCompilerUtilities.PostCompilationResult = _
			PostCompilerUtilities.CompilePost(Me.Path, returnCompilerOutput, lastCompiledPath)

		If result = PostCompilerUtilities.PostCompilationResult.Succeeded Then
			' Compilation has succeeded, keep the results for quick lookup
			lastWriteTimeAtCompilation = compiledPostWriteTime
			returnCompiledPath = lastCompiledPath

			Return True
		End If

		' Clear last compiled path and disable post if compilation failed
		lastCompiledPath = String.Empty
		' A failed compile leaves the post disabled; it must be re-enabled to be tested again.
		Me._Enabled = False

		Return False
	End Function
	''' <summary>
	''' When the post is compiled, this field holds the write time at the time of compilation
	''' </summary>
	Private lastWriteTimeAtCompilation As Date
	''' <summary>
	''' When the post is compiled, this field gives the path to the compiled file
	''' </summary>
	Private lastCompiledPath As String

#End Region

#Region "Constructors"

	Public Sub New(ByVal path As String, postNumber As Integer)
		Me.New(path, System.IO.Path.GetFileName(path), postNumber)
	End Sub

	Public Sub New(ByVal path As String, ByVal name As String, postNumber As Integer)
		' Assigns the property, not the field, so the setter detects whether the file is already
		' compiled.
		Me.Path = path
		Me.Name = name
		Me._Enabled = True
		Me._PostNumber = postNumber
	End Sub

#End Region

	''' <summary>
	''' Returns the Post Name, including the filename extension
	''' </summary>
	Public Overrides Function ToString() As String
		Return Name
	End Function

End Class
