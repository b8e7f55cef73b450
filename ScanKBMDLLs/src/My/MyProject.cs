namespace ScanKBMDLLs.My;

/// <summary>
/// The part of the Visual Basic My namespace that Startup uses: My.MyProject.Application is the
/// Visual Basic application object, whose Info reads the assembly attributes and whose Log writes
/// to the application's log file.
/// </summary>
internal static class MyProject
{
    internal static Microsoft.VisualBasic.ApplicationServices.ApplicationBase Application { get; } = new();
}
