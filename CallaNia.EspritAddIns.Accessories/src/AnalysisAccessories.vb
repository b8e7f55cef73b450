Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.GroupDisplay
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants

''' <summary>
''' Shared entry points for the bounding box, the curvature band dialogs and the analysis parameter
''' files.
''' </summary>
Partial Public Class AnalysisAccessories

#Region "Bounding Box"
    Public Shared Sub BoundingBoxGroup()
        If GroupUtilities.GroupIsEmpty(My.Resources.GroupSelectBeforeRunning, My.Resources.BoundingBoxGroupToolTip) Then Return

        Dim oSelectionSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()
        ' The selection set wraps the current group. The Finally block removes it whether Box3D
        ' succeeds or throws.
        oSelectionSet.AddGroup()
        Dim oComMatrix As EspritGeometryBase.IComMatrix = PlaneUtilities.GetPlaneMatrix(EspritManager.Document.ActivePlane)
        Dim oBoundingBox As ESPBOUNDINGBOX
        Try
            ' The inverse plane matrix goes to Box3D and the plane matrix itself goes to
            ' CreateBox. Both must come from the same active plane.
            oBoundingBox = oSelectionSet.Box3D(oComMatrix.Inverse) ' Must be 3D operation because active plane can be any plane in the part
        Catch ex As Exception
            Connect.HelpManager.ShowError(My.Resources.BoundingBoxGroupError, My.Resources.BoundingBoxGroupToolTip, "BoundingBoxGroup")

            ' On failure no box is drawn, so the unset oBoundingBox is never read.
            Return
        Finally
            SelectionSetUtilities.RemoveSelectionSet(oSelectionSet)
        End Try

        Dim oComPoints As EspritGeometry.ComPoint() = Nothing
        ' The minimum and maximum corners are enough for CreateBox to span the box.
        oComPoints = New EspritGeometry.ComPoint() _
        {
            ComGeometryUtilities.GetComPoint(oBoundingBox.MinPointx, oBoundingBox.MinPointy, oBoundingBox.MinPointz),
            ComGeometryUtilities.GetComPoint(oBoundingBox.MaxPointx, oBoundingBox.MaxPointy, oBoundingBox.MaxPointz)
        }
        GeometryUtilities.CreateBox(oComPoints(0), oComPoints(1), oComMatrix, True, True, True)
        EspritManager.Document.Refresh()
    End Sub
#End Region

#Region "Group Display"
    ''' <summary>
    ''' Settings are written and the display changed only on OK. Cancel leaves both as they were.
    ''' </summary>
    Public Shared Sub CurvatureDisplayEvenBands()
        Dim oData As New CurvatureInputData()
        Using oForm As New AnalysisCurvatureInput()
            With oForm
                .lblBaseSteps.Text = My.Resources.AnalysisCurvatureInputNumberOfSteps ' Set "Base or Steps" label to "Number of Steps"
                .SetDataBindings(oData, False)
                .SetMinimumRadiusEnabled(False) ' There is no input for minimum radius for this option, so disable and do not databind it
                .Text = My.Resources.CurvatureDisplayEvenBandsToolTip ' Name the form "Curvature Display Even Bands"
                .BringToFront() ' When Esprit performs these tasks, it moves the window to the front and frequently hides the form
                If .ShowDialog(EspritAddIn.ApplicationWindow) = DialogResult.OK Then
                    ' SaveSettings only assigns settings properties. They reach disk when Save is
                    ' called, as in SaveAnalysisParametersDefaultFileName.
                    oData.SaveSettings()
                    GroupDisplayUtilities.SetCurvatureEvenAcrossSpectrum(oData.MaximumRadius, oData.NumberOfSteps)
                End If
            End With
        End Using
    End Sub

    Public Shared Sub CurvatureDisplayLogarithmic()
        Dim oData As New CurvatureInputData()
        Using oForm As New AnalysisCurvatureInput()
            With oForm
                .lblBaseSteps.Text = My.Resources.AnalysisCurvatureInputBaseMultiplier ' Set "Base or Steps" label to "Base Multiplier"
                .SetDataBindings(oData, True)
                .SetMinimumRadiusEnabled(True)
                .Text = My.Resources.CurvatureDisplayLogarithmicToolTip ' Name the form "Curvature Display Logarithmic"
                .BringToFront() ' When Esprit performs these tasks, it moves the window to the front and frequently hides the form
                If .ShowDialog(EspritAddIn.ApplicationWindow) = DialogResult.OK Then
                    oData.SaveSettings()
                    ' The minimum can still be 0 when the stored minimum was rejected. For
                    ' example, a stored minimum of 0.5 with a stored maximum of 0.2 fails, so the
                    ' system tolerance is used.
                    GroupDisplayUtilities.SetCurvatureLogarithmic(If(oData.MinimumRadius > 0, oData.MinimumRadius, SystemToleranceProvider.DefaultSystemTolerance.Value), oData.MaximumRadius, oData.Base)
                End If
            End With
        End Using
    End Sub
#End Region

#Region "Set Analysis Parameters"
    ''' <summary>
    ''' Holds the dialog values. Each setter silently drops out-of-range input and keeps the
    ''' previous value.
    ''' </summary>
    Public Class CurvatureInputData
        Private ReadOnly systemUnit As espUnitType
        ''' <summary>
        ''' Base starts at 10 and NumberOfSteps at 0. A stored value that fails its setter leaves
        ''' these defaults in place.
        ''' </summary>
        Private _MinimumRadius As Double, _MaximumRadius As Double, _Base As Double = 10, _NumberOfSteps As Integer
        Public Sub New()
            ' The unit is read once, so SaveSettings writes back to the same inch or metric
            ' settings it loaded from.
            systemUnit = EspritManager.SystemUnit(espUnitType.espINCHES) ' Whether the system is Metric or Inch
            Dim mySettings As My.MySettings = My.MySettings.Default() ' Get access to program settings
            If systemUnit = espUnitType.espINCHES Then
                ' The maximum is assigned first because the minimum setter compares against it.
                ' With the maximum still 0, every minimum would be rejected.
                MaximumRadius = mySettings.AnalysisCurvatureInputMaximumRadiusInch
                MinimumRadius = mySettings.AnalysisCurvatureInputMinimumRadiusInch
            Else
                MaximumRadius = mySettings.AnalysisCurvatureInputMaximumRadiusMetric
                MinimumRadius = mySettings.AnalysisCurvatureInputMinimumRadiusMetric
            End If
            [Base] = mySettings.AnalysisCurvatureInputBaseMultiplier
            NumberOfSteps = mySettings.AnalysisCurvatureInputNumberOfSteps
        End Sub

        ' MinimumRadius must be more than 0 and less than MaximumRadius
        Public Property MinimumRadius As Double
            Get
                Return _MinimumRadius
            End Get
            Set(value As Double)
                ' With a maximum of 2, setting 3 or 0 leaves the minimum unchanged.
                If value > 0 AndAlso value < _MaximumRadius Then _MinimumRadius = value
            End Set
        End Property

        ' MaximumRadius must be more than MinimumRadius
        Public Property MaximumRadius As Double
            Get
                Return _MaximumRadius
            End Get
            Set(value As Double)
                ' A value equal to the minimum is also rejected.
                If value > _MinimumRadius Then _MaximumRadius = value
            End Set
        End Property

        ' Base must be more than 1 or else the logarithmic scale would be undefined
        Public Property [Base] As Double
            Get
                Return _Base
            End Get
            Set(value As Double)
                If value > 1 Then _Base = value
            End Set
        End Property

        ' NumberOfSteps must be more than 0 or else no bands would be displayed
        Public Property NumberOfSteps As Integer
            Get
                Return _NumberOfSteps
            End Get
            Set(value As Integer)
                If value > 0 Then _NumberOfSteps = value
            End Set
        End Property

        Public Sub SaveSettings()
            Dim mySettings As My.MySettings = My.MySettings.Default() ' Get access to program settings
            If systemUnit = espUnitType.espINCHES Then
                mySettings.AnalysisCurvatureInputMinimumRadiusInch = MinimumRadius
                mySettings.AnalysisCurvatureInputMaximumRadiusInch = MaximumRadius
            Else
                mySettings.AnalysisCurvatureInputMinimumRadiusMetric = MinimumRadius
                mySettings.AnalysisCurvatureInputMaximumRadiusMetric = MaximumRadius
            End If
            mySettings.AnalysisCurvatureInputBaseMultiplier = [Base]
            mySettings.AnalysisCurvatureInputNumberOfSteps = NumberOfSteps
        End Sub
    End Class

    ''' <summary>
    ''' The three import flags from settings are set on data before CopyTo applies it to the
    ''' document.
    ''' </summary>
    Private Shared Sub OpenAnalysisParameters(ByVal data As GroupDisplayData)
        Dim mySettings As My.MySettings = My.MySettings.Default() ' Get access to program settings
        data.ImportCurvatureParameters = mySettings.AnalysisImportOptionsCurvatureParameters
        data.ImportNormalsParameters = mySettings.AnalysisImportOptionsNormalsParameters
        data.ImportZebraParameters = mySettings.AnalysisImportOptionsZebraParameters
        data.CopyTo(EspritManager.Document.GroupDisplay)
        RefreshGroupDisplay()
    End Sub

    Public Shared Sub OpenAnalysisParameters()
        ' The dialog starts at the last file used for open or save.
        Dim sFileName As String = FileUtilities.GetOpenFileName(".xml", My.Resources.OpenAnalysisParametersFileToOpen, GetAnalysisParametersDefaultFileName(), Nothing, False)
        If Not String.IsNullOrWhiteSpace(sFileName) Then
            Dim oData As GroupDisplayData = Nothing
            If SerializationUtilities.TryReadXml(sFileName, oData) Then
                If My.MySettings.Default.AnalysisImportOptionsDoNotShowDialog Then
                    OpenAnalysisParameters(oData)
                Else
                    Using oForm As New AnalysisImportOptions()
                        oForm.BringToFront() ' When Esprit performs these tasks, it moves the window to the front and frequently hides the form
                        If oForm.ShowDialog(EspritAddIn.ApplicationWindow) = DialogResult.OK Then OpenAnalysisParameters(oData)
                    End Using
                End If
                ' The file name is remembered even when the import options dialog is cancelled.
                SaveAnalysisParametersDefaultFileName(sFileName) ' Retains the new parameters for the next save or export
            Else
                Connect.HelpManager.ShowError(My.Resources.OpenAnalysisParametersOpenFileError, My.Resources.OpenAnalysisParametersToolTip, "OpenAnalysisParameters")
            End If
        End If
    End Sub

    Public Shared Sub RefreshGroupDisplay()
        Dim oGroupDisplay As Esprit.GroupDisplay = EspritManager.Document.GroupDisplay
        ' Refresh only when curvature or zebra plotting or normals are showing, the modes these
        ' parameters affect.
        If oGroupDisplay.PlottingMethod = espGroupPlottingMethod.espCurvature OrElse oGroupDisplay.PlottingMethod = espGroupPlottingMethod.espZebra OrElse oGroupDisplay.ShowNormals Then EspritManager.Document.Refresh(espRefreshType.espRefreshGroupDisplay)
    End Sub

    Public Shared Sub SaveAnalysisParameters()
        Dim sFileName As String = FileUtilities.GetSaveFileName(".xml", My.Resources.SaveAnalysisParametersFileToSave, GetAnalysisParametersDefaultFileName(), Nothing, False, True)
        If Not String.IsNullOrWhiteSpace(sFileName) Then
            SerializationUtilities.SerializeDataContract(New GroupDisplayData(EspritManager.Document.GroupDisplay), sFileName)
            ' The name is remembered only if serialization left a file behind.
            If File.Exists(sFileName) Then SaveAnalysisParametersDefaultFileName(sFileName) ' Retains the new file name for the next save or export
        End If
    End Sub

    Private Shared Function GetAnalysisParametersDefaultFileName() As String
        Dim analysisParametersLocation As String = My.Settings.AnalysisParametersLastOpenSaveFileName
        ' If the stored path's folder is missing, the path is joined under the parent of the
        ' general files directory; of a rooted path only the file name is kept.
        If Not Directory.Exists(Directory.GetParent(analysisParametersLocation).FullName) Then
            analysisParametersLocation = Path.Combine(Directory.GetParent(ApplicationUtilities.GetFileDirectory(espFileType.espGeneral)).FullName, If(Path.IsPathRooted(analysisParametersLocation), Path.GetFileName(analysisParametersLocation), analysisParametersLocation))
        End If
        Return analysisParametersLocation
    End Function

    Private Shared Sub SaveAnalysisParametersDefaultFileName(ByVal fileName As String)
        With My.MySettings.Default()
            .AnalysisParametersLastOpenSaveFileName = fileName
            ' Save persists every setting, including any values assigned earlier by SaveSettings.
            .Save()
        End With
    End Sub
#End Region
End Class
