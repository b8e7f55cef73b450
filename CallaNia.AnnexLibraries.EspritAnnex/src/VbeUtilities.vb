' Wraps the VBA editor of the running Esprit application: it finds its projects, sorts them into
' three kinds, lists their components and references by name, and copies or exports them. The
' editor object is fetched once and cached, and every project lookup goes through it. A project is
' classed only by its file name. No name means the rule evaluator project; a name whose file also
' exists in Esprit's temp folder means a local project; any other name means the global one.
' Copying a component round-trips it through an exported file in the system temp folder.
Imports Esprit
Imports Microsoft.Vbe.Interop
Imports CallaNia.AnnexLibraries.UtilityAnnex.FileUtilities

Public Class VbeUtilities
  Public Enum VbaProjectType
    [Global]
    Local
    KBMRuleEvaluator
  End Enum
  Private Shared _VBE As VBE

  Public Shared ReadOnly Property VBE As VBE
    Get
      If _VBE Is Nothing Then
        _VBE = EspritManager.Application.VBE
      End If
      Return _VBE
    End Get
  End Property

  Public Shared Function GetCode(ByVal codeModule As CodeModule) As String
    With codeModule
      Return .Lines(1, .CountOfLines)
    End With
  End Function

  Public Shared Function GetComponents(ByVal project As VBProject) As Dictionary(Of String, VBComponent)
    If project Is Nothing Then
      Return Nothing
    End If
    Return project.VBComponents.Cast(Of VBComponent).ToDictionary(Function(item) item.Name)
  End Function

  Public Shared Function GetReferences(ByVal project As VBProject) As Dictionary(Of String, Reference)
    Try
      ' ToDictionary throws when two references share a name, and the Catch then builds the
      ' dictionary by hand with distinct keys.
      Return If(project Is Nothing, Nothing, project.References.Cast(Of Reference).ToDictionary(Function(item) (item.Name)))
    Catch ex As Exception
      Dim references As New Dictionary(Of String, Reference)
      For Each reference In project.References.Cast(Of Reference)
        If Not references.ContainsKey(reference.Name) Then
          references.Add(reference.Name, reference)
        Else
          ' A duplicate name gets the GUID appended, plus a number if that key is taken too. Three
          ' references named Office with GUID G get the keys Office, Office (G) and Office (G)
          ' (2).
          Dim keyName As String = $"{reference.Name} ({reference.Guid})"
          Dim currentKey As String = keyName
          If references.ContainsKey(currentKey) Then
            Dim count As Integer = 1
            ' Count reaches 2 before its first use, so numbering starts at 2 and the unnumbered
            ' key counts as the first.
            Do
              count += 1
              currentKey = $"{keyName} ({count})"
            Loop While references.ContainsKey(currentKey)
          End If
          references.Add(currentKey, reference)
        End If
      Next
      Return references
    End Try
  End Function

  Public Shared Function GetGlobalProject() As VBProject
    Try
      ' Single throws when no project matches or more than one does, so both cases return Nothing.
      Return GetVBProjects.Single(Function(item) IsGlobalProject(item))
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Shared Function GetKBMRuleEvaluatorProject() As VBProject
    Try
      Return GetVBProjects.Single(Function(item) IsKBMRuleEvaluatorProject(item))
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Shared Function GetLocalProject() As VBProject
    Try
      Return GetVBProjects.Single(Function(item) IsLocalProject(item))
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Shared Function GetModuleExtension(ByRef moduleType As vbext_ComponentType) As String
    Select Case moduleType
      Case vbext_ComponentType.vbext_ct_StdModule
        Return ".bas"
      Case vbext_ComponentType.vbext_ct_ClassModule
        Return ".cls"
      Case vbext_ComponentType.vbext_ct_MSForm
        Return ".frm"
      Case vbext_ComponentType.vbext_ct_ActiveXDesigner
        Return ".dsr"
      ' Document and other component types get no extension, so any file name built from this is
      ' just the bare component name.
      Case Else
        Return Nothing
    End Select
  End Function

  Public Shared Function GetProjectFileName(ByVal project As VBProject) As String
    Try
      ' Any error reading FileName yields Nothing, which the classifiers below treat the same as
      ' an empty name.
      Return project.FileName
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Shared Function GetVBProjects() As IEnumerable(Of VBProject)
    Return VBE.VBProjects.Cast(Of VBProject)()
  End Function

  Public Shared Function IsGlobalProject(ByVal project As VBProject) As Boolean
    Dim projectFileName As String = GetProjectFileName(project)
    Return Not String.IsNullOrWhiteSpace(projectFileName) AndAlso
           Not UnderTempPath(projectFileName)
  End Function

  Public Shared Function IsKBMRuleEvaluatorProject(ByVal project As VBProject) As Boolean
    Dim projectFileName As String = GetProjectFileName(project)
    Return String.IsNullOrWhiteSpace(projectFileName)
  End Function

  Public Shared Function IsLocalProject(ByVal project As VBProject) As Boolean
    Dim projectFileName As String = GetProjectFileName(project)
    Return Not String.IsNullOrWhiteSpace(projectFileName) AndAlso
           UnderTempPath(projectFileName)
  End Function

  ''' <summary>
  ''' Only the file-name part is checked. A project saved anywhere counts as under the temp path
  ''' when a file with the same name sits in Esprit's temp folder.
  ''' </summary>
  Private Shared Function UnderTempPath(ByVal path As String) As Boolean
    Return IO.File.Exists(IO.Path.Combine(EspritManager.Application.TempDir,
                                          IO.Path.GetFileName(path)))
  End Function

  Public Shared Function TryCopyComponent(ByVal component As VBComponent, ByVal destination As VBProject,
                                          Optional ByRef returnComponent As VBComponent = Nothing) As Boolean
    returnComponent = Nothing
    With component
      ' The exported file is named after the component plus its extension and placed in the system
      ' temp folder, where Import reads it back.
      Dim tempPath As String =
        IO.Path.Combine(IO.Path.GetTempPath(), $"{ .Name}{(GetModuleExtension(.Type))}")
      Try
        .Export(tempPath)
      Catch ex As Exception
        Return False
      End Try
      If Not IO.File.Exists(tempPath) Then
        Return False
      End If
      Try
        ' An Import failure leaves returnComponent as Nothing, which the return value reports; the
        ' temp file is deleted either way.
        returnComponent = destination.VBComponents.Import(tempPath)
      Catch ex As Exception
        'do nothing
      End Try
      TryDeleteFile(tempPath)
      Return returnComponent IsNot Nothing
    End With
  End Function

  Public Shared Function TryCopyReference(ByVal reference As Reference, ByVal destination As VBProject,
                                          Optional ByRef returnReference As Reference = Nothing) As Boolean
    returnReference = Nothing
    With reference
      Try
        ' Only the GUID and version are passed on, so the source reference's file path plays no
        ' part in the copy.
        returnReference = destination.References.AddFromGuid(.Guid, .Major, .Minor)
      Catch ex As Exception
        'do nothing
      End Try
      Return returnReference IsNot Nothing
    End With
  End Function

  Public Shared Function TryExportComponent(ByVal component As VBComponent, ByVal destinationFolder As String) As Boolean
    With component
      Dim codePath As String =
        IO.Path.Combine(destinationFolder, $"{ .Name}{(GetModuleExtension(.Type))}")
      ' If an existing file cannot be deleted, the method returns False, so an old file is never
      ' reported as fresh output.
      If IO.File.Exists(codePath) AndAlso
         TryDeleteFile(codePath) = False Then
        Return False
      End If
      Try
        .Export(codePath)
        ' Success is judged by the file appearing, not just by Export returning without error.
        If IO.File.Exists(codePath) Then
          Return True
        End If
      Catch ex As Exception
        'do nothing
      End Try
      Return False
    End With
  End Function

  Public Shared Function VBComponentExists(ByVal componentName As String, ByVal project As VBProject,
                                           Optional ByRef returnVBComponent As VBComponent = Nothing) As Boolean
    returnVBComponent = Nothing
    Try
      ' Item throws for an unknown name, which is reported as False.
      returnVBComponent = project.VBComponents.Item(componentName)
      Return returnVBComponent IsNot Nothing
    Catch ex As Exception
      Return False
    End Try
  End Function

  Public Shared Function VBProjectExists(ByVal projectName As String,
                                         Optional ByRef returnVBProject As VBProject = Nothing) As Boolean
    returnVBProject = Nothing
    Try
      ' The project is looked up by its name in the editor; an unknown name throws and yields
      ' False.
      returnVBProject = VBE.VBProjects.Item(projectName)
      Return returnVBProject IsNot Nothing
    Catch ex As Exception
      Return False
    End Try
  End Function
End Class
