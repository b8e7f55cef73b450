' Lists the configurations stored in a SolidWorks file through Esprit's SolidWorksFile service and
' exposes each one as a read-only row of index, availability, name and description. The
' constructor is private, so TryGetConfigurations is the only place instances are made. It checks
' that the file exists, asks GetConfigurationCount for the total, then queries each configuration
' by its zero-based position. Optional debug output goes to the Esprit output window as
' tab-separated lines.
#Region " Imports "

Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex.OutputWindowUtilities

#End Region

Namespace Configuration

#Region " class SolidWorksFileConfiguration "

Public Class SolidWorksFileConfiguration

#Region " Properties "

#Region " Properties - Available "

    <DisplayNameResource("ColumnHeaderAvailable", False)>
    Public ReadOnly Property Available As Boolean
        Get
            Return Me._Available
        End Get
    End Property

    Private _Available As Boolean

#End Region

#Region " Properties - Index "

    ''' <summary>
    ''' Hidden from property browsers. Holds a one-based position, one more than the zero-based
    ''' index the Esprit calls use.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Index As Integer
        Get
            Return Me._Index
        End Get
    End Property

    Private _Index As Integer

#End Region

#Region " Properties - Name "

    <DisplayNameResource("ColumnHeaderName", False)>
    Public ReadOnly Property Name As String
        Get
            Return Me._Name
        End Get
    End Property

    Private _Name As String

#End Region

#Region " Properties - Description "

    <DisplayNameResource("ColumnHeaderDescription", False)>
    Public ReadOnly Property Description As String
        Get
            Return Me._Description
        End Get
    End Property

    Private _Description As String

#End Region

#End Region

#Region " Shared Methods "

#Region " GetConfigurationCount(ByVal path) "

    ''' <summary>
    ''' Returns Nothing when the Esprit call throws. The empty Catch falls through to the end of the
    ''' function, and a Function with no Return yields the default of Integer?, which is Nothing.
    ''' Callers must check HasValue.
    ''' </summary>
    Public Shared Function GetConfigurationCount(ByVal path As String) As Integer?

        Try
            Return EspritAnnex.EspritManager.Configuration.SolidWorksFile.ConfigurationCount(path)
        Catch exception As Exception
        End Try

    End Function

#End Region

#Region " TryGetConfigurations(path) "

    Public Shared Function TryGetConfigurations(ByVal path As String,
                                                ByRef returnConfigurations As List(Of SolidWorksFileConfiguration),
                                                Optional ByVal debugMode As Boolean = False) As Boolean

        ' A missing file returns False before any Esprit call, and returnConfigurations is left as
        ' the caller passed it.
        If Not IO.File.Exists(path) Then Return False

        Dim solidWorksFile As Esprit.SolidWorksFile = EspritAnnex.EspritManager.Configuration.SolidWorksFile
        Dim configurationCount As Integer? = GetConfigurationCount(path)
        Dim availableConfigurationCount As Integer

        ' The header is written before the count is checked, so in debug mode it appears even when
        ' the method then returns False.
        If debugMode Then

            EspritAnnex.OutputWindowUtilities.WriteLine($"configurationCount = {configurationCount}")

            EspritAnnex.OutputWindowUtilities.WriteLine(String.Join(ControlChars.Tab,
                                  "#",
                                  "Available",
                                  "Name",
                                  "Description"))

        End If

        ' A missing count, meaning the Esprit call failed, or a count of zero returns False with
        ' returnConfigurations untouched.
        If Not configurationCount.HasValue OrElse
            configurationCount.Equals(0) Then Return False

        returnConfigurations = New List(Of SolidWorksFileConfiguration)

        ' For a count of 3 this queries positions 0, 1 and 2 and stores Index values 1, 2 and 3. A
        ' negative count runs no iterations.
        For configurationIndex As Integer = 0 To configurationCount.Value - 1

            Dim available As Boolean = solidWorksFile.IsConfigurationDataAvailable(path,
                                                                                   configurationIndex)
            Dim configurationName As String = solidWorksFile.ConfigurationName(path,
                                                                               configurationIndex)
            Dim configurationDescription As String = solidWorksFile.ConfigurationDescription(path,
                                                                                             configurationIndex)

            If debugMode Then

                ' The available tally is kept only in debug mode, where it feeds the closing
                ' summary line.
                If available Then

                    availableConfigurationCount += 1

                End If

                EspritAnnex.OutputWindowUtilities.WriteLine(String.Join(ControlChars.Tab,
                                      configurationIndex + 1,
                                      available,
                                      configurationName,
                                      configurationDescription))

            End If

            ' Unavailable configurations are still added, with Available set to False, so the list
            ' gets one entry per queried position.
            returnConfigurations.Add(New SolidWorksFileConfiguration(configurationIndex + 1,
                                                                     available,
                                                                     configurationName,
                                                                     configurationDescription))

        Next

        If debugMode Then

            EspritAnnex.OutputWindowUtilities.WriteLine($"Found {availableConfigurationCount} available configurations out of {configurationCount.Value} total configurations.")

        End If

        ' True when at least one configuration was listed. This holds for any positive count,
        ' because every position is added.
        Return returnConfigurations.Any()

    End Function

#End Region

#End Region

#Region " Constructors "

    Private Sub New(ByVal index As Integer,
                    ByVal available As Boolean,
                    ByVal name As String,
                    ByVal description As String)
        MyBase.New()

        Me._Available = available
        Me._Index = index
        Me._Name = name
        Me._Description = description

    End Sub

#End Region

End Class

#End Region

End Namespace
