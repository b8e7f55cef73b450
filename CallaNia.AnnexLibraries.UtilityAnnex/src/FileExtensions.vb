''' <summary>
''' Holds lowercase file-extension strings with their leading dot as compile-time constants: a first
''' block named after the extension itself, then descriptive aliases that mostly repeat the same
''' values, so callers can choose either name and get identical strings.
''' </summary>
Public Class FileExtensions

#Region " Public Constants "

	''' <summary>
	''' Each value includes the dot, matching the form IO.Path.GetExtension returns; that method
	''' keeps the file's casing, so ".CAB" equals Cab only under a case-insensitive comparison.
	''' </summary>
	Public Const Asc As String = ".asc"
	Public Const Bas As String = ".bas"
	Public Const Bmp As String = ".bmp"
	''' <summary>
	''' CabinetUtilities.TryCreateArchive appends this to a folder path for its default archive
	''' name, so "C:\Work\Parts" becomes "C:\Work\Parts.cab".
	''' </summary>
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
	''' Brackets are needed because Step is a Visual Basic keyword; the value is the long form, with
	''' Stp covering the short one.
	''' </summary>
	Public Const [Step] As String = ".step"
	Public Const Stl As String = ".stl"
	Public Const Stp As String = ".stp"
	Public Const Txt As String = ".txt"
	Public Const Vb As String = ".vb"
	Public Const Vba As String = ".vba"
	''' <summary>
	''' The member name keeps the underscore of the extension itself, as X_t does below.
	''' </summary>
	Public Const X_b As String = ".x_b"
	Public Const X_t As String = ".x_t"
	Public Const Xls As String = ".xls"
	Public Const Xlsx As String = ".xlsx"
	Public Const Xlsm As String = ".xlsm"
	Public Const Xml As String = ".xml"
	Public Const Zip As String = ".zip"


	''' <summary>
	''' Descriptive aliases start here; changing a value in one block does not update its twin in
	''' the other.
	''' </summary>
	Public Const AcisFile As String = ".sat"

	Public Const AutodeskDataExchange As String = ".dxf"

	Public Const AutodeskDrawing As String = ".dwg"

	Public Const Bitmap As String = ".bmp"

	Public Const CabinetArchive As String = ".cab"

	Public Const CommaSeparated As String = ".csv"

	Public Const CompiledHelp As String = ".chm"

	Public Const EspritCLFileListing As String = ".lst"

	Public Const EspritCustomToolGeometry As String = ".ect"

	Public Const EspritMachineProject As String = ".mprj"

	Public Const EspritMachineSetup As String = ".ems"

	Public Const EspritMergePackage As String = ".emp"

	Public Const EspritPartFile As String = ".esp"
	''' <summary>
	''' Same value as Esprit; EspritPartFile names the older ".esp" extension.
	''' </summary>
	Public Const EspritTNGPartFile As String = ".esprit"

	Public Const EspritPostProcessorCompiled As String = ".pst"

	Public Const EspritPostProcessorSource As String = ".asc"

	Public Const EspritPostCompilerErrorList As String = ".err"

	Public Const EspritProcess As String = ".prc"

	''' <summary>An Esprit Template file </summary>
	Public Const EspritTemplate As String = ".est"

	Public Const EspritToolLibrary As String = ".etl"

	Public Const ExcelWorkbook As String = ".xls"
	Public Const ExcelWorkbookX As String = ".xlsx"
	Public Const ExcelWorkbookXMacroEnabled As String = ".xlsm"

	Public Const ExecutableProgram As String = ".exe"

	Public Const IgesFile As String = ".igs"

	Public Const ParasolidBinary As String = ".x_b"

	Public Const ParasolidText As String = ".x_t"

	''' <summary>
	''' Has no short-form twin above, since a Visual Basic identifier cannot begin with a digit.
	''' </summary>
	Public Const RhinoFile As String = ".3dm"

	''' <summary>
	''' Matches only ".step"; files saved as ".stp" need Stp.
	''' </summary>
	Public Const StepFile As String = ".step"

	Public Const StereoLithography As String = ".stl"

	Public Const TextFile As String = ".txt"

	Public Const VbaClassModule As String = ".cls"

	Public Const VbaDesigner As String = ".dsr"

	Public Const VbaForm As String = ".frm"

	Public Const VbaProject As String = ".vba"

	Public Const VbaStandardModule As String = ".bas"

	Public Const VisualBasicFile As String = ".vb"

	Public Const WordDocument As String = ".doc"
	Public Const WordDocumentX As String = ".docx"
	Public Const WordDocumentXMacroEnabled As String = ".docm"

	Public Const ZipFile As String = ".zip"

#End Region

End Class
