using System.Globalization;
using System.Resources;

namespace ScanKBMDLLs.My.Resources;

/// <summary>
/// Strongly typed access to the strings in My/Resources.resx.
/// </summary>
internal static class Resources
{
    private static ResourceManager resourceMan;

    internal static ResourceManager ResourceManager =>
        resourceMan ??= new ResourceManager("ScanKBMDLLs.My.Resources", typeof(Resources).Assembly);

    internal static CultureInfo Culture { get; set; }

    internal static string AssemblyInfoFileCreated => ResourceManager.GetString("AssemblyInfoFileCreated", Culture);

    internal static string ErrorNoDLLsFound => ResourceManager.GetString("ErrorNoDLLsFound", Culture);

    internal static string IncludeDefaultContents => ResourceManager.GetString("IncludeDefaultContents", Culture);
}
