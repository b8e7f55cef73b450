' String constants for file extensions, each lowercase and starting with a dot, in two layers. The
' first region names each extension by its letters. The second gives the same values names that
' describe the kind of file, each pointing at a first-region constant, so changing an extension
' there changes every alias that uses it. Being Const, all values are fixed at compile time and
' can appear in Select Case branches and attribute arguments.
Namespace AnnexLibraries.UtilityAnnex
Public Class FileExtensions

#Region "Extensions"
    ''' <summary>
    ''' Values are lowercase, so an ordinal equality test against a mixed-case extension will not
    ''' match.
    ''' </summary>
    Public Const Asc As String = ".asc"
    Public Const Bas As String = ".bas"
    Public Const Bmp As String = ".bmp"
    Public Const Cab As String = ".cab"
    Public Const Chm As String = ".chm"
    Public Const Cls As String = ".cls"
    Public Const Csv As String = ".csv"
    Public Const Doc As String = ".doc"
    Public Const Docx As String = ".docx"
    Public Const Docm As String = ".docm"
    Public Const Dll As String = ".dll"
    Public Const Dsr As String = ".dsr"
    Public Const Dxf As String = ".dxf"
    Public Const Dwg As String = ".dwg"
    Public Const Ect As String = ".ect"
    Public Const Emp As String = ".emp"
    Public Const Ems As String = ".ems"
    ''' <summary>
    ''' Within this class the name Err resolves to this constant, which EspritPostCompilerErrorList
    ''' relies on; elsewhere the unqualified name means the Visual Basic Err object.
    ''' </summary>
    Public Const Err As String = ".err"
    Public Const Esp As String = ".esp"
    Public Const Esprit As String = ".esprit"
    Public Const Est As String = ".est"
    Public Const Etl As String = ".etl"
    Public Const Exe As String = ".exe"
    Public Const Frm As String = ".frm"
    Public Const Gdml As String = ".gdml"
    Public Const Igs As String = ".igs"
    Public Const Lst As String = ".lst"
    Public Const Mprj As String = ".mprj"
    Public Const Pdf As String = ".pdf"
    Public Const Prc As String = ".prc"
    Public Const Pst As String = ".pst"
    Public Const Sat As String = ".sat"
    ''' <summary>
    ''' Step is a Visual Basic keyword, so the declaration needs brackets; a qualified reference
    ''' such as FileExtensions.Step works without them.
    ''' </summary>
    Public Const [Step] As String = ".step"
    Public Const Stl As String = ".stl"
    Public Const Stp As String = ".stp"
    Public Const Txt As String = ".txt"
    Public Const Vb As String = ".vb"
    Public Const Vba As String = ".vba"
    Public Const X_b As String = ".x_b"
    Public Const X_t As String = ".x_t"
    Public Const Xls As String = ".xls"
    Public Const Xlsx As String = ".xlsx"
    Public Const Xlsm As String = ".xlsm"
    Public Const Xml As String = ".xml"
    Public Const Zip As String = ".zip"
#End Region

#Region "File Types"
    ''' <summary>
    ''' Each alias maps to a distinct extension; some first-region constants, such as Dll, Pdf and
    ''' Xml, have no alias.
    ''' </summary>
    Public Const AcisFile As String = Sat
    Public Const AutodeskDataExchange As String = Dxf
    Public Const AutodeskDrawing As String = Dwg
    Public Const Bitmap As String = Bmp
    Public Const CabinetArchive As String = Cab
    Public Const CommaSeparated As String = Csv
    Public Const CompiledHelp As String = Chm
    Public Const EspritCLFileListing As String = Lst
    Public Const EspritCustomToolGeometry As String = Ect
    Public Const EspritMachineProject As String = Mprj
    Public Const EspritMachineSetup As String = Ems
    Public Const EspritMergePackage As String = Emp
    Public Const EspritPartFile As String = Esp
    Public Const EspritTNGPartFile As String = Esprit
    Public Const EspritPostProcessorCompiled As String = Pst
    Public Const EspritPostProcessorSource As String = Asc
    Public Const EspritPostCompilerErrorList As String = Err
    Public Const EspritProcess As String = Prc
    Public Const EspritTemplate As String = Est
    Public Const EspritToolLibrary As String = Etl
    Public Const ExcelWorkbook As String = Xls
    Public Const ExcelWorkbookX As String = Xlsx
    Public Const ExcelWorkbookXMacroEnabled As String = Xlsm
    Public Const ExecutableProgram As String = Exe
    Public Const IgesFile As String = Igs
    Public Const ParasolidBinary As String = X_b
    Public Const ParasolidText As String = X_t
    ''' <summary>
    ''' An identifier cannot begin with a digit, so this extension has no first-region constant; the
    ''' compiler folds the concatenation into '.3dm'.
    ''' </summary>
    Public Const RhinoFile As String = "." & "3dm"
    ''' <summary>
    ''' Refers to the bracketed [Step], so it holds '.step', not '.stp'.
    ''' </summary>
    Public Const StepFile As String = [Step]
    Public Const StereoLithography As String = Stl
    Public Const TextFile As String = Txt
    Public Const VbaClassModule As String = Cls
    Public Const VbaDesigner As String = Dsr
    Public Const VbaForm As String = Frm
    Public Const VbaProject As String = Vba
    Public Const VbaStandardModule As String = Bas
    Public Const VisualBasicFile As String = Vb
    Public Const WordDocument As String = Doc
    Public Const WordDocumentX As String = Docx
    Public Const WordDocumentXMacroEnabled As String = Docm
    Public Const ZipFile As String = Zip
#End Region 'File Types


End Class
End Namespace
