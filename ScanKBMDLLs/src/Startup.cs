/*
 * Builds a list file of references and imports for a folder of plug-in DLLs by loading each
 * assembly and recording its file name plus each exported type whose Browsable attribute is true.
 * With any command-line argument, Main builds a fresh list without prompting. Otherwise a
 * Yes/No/Cancel prompt chooses between merging with the installed list and building a fresh one.
 * Both builders share IgnoreFile, the silentMode flag that suppresses message boxes, and the same
 * scan loop.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;

namespace ScanKBMDLLs;

[Microsoft.VisualBasic.CompilerServices.StandardModule]
internal sealed class Startup
{
    /// <summary>
    /// Set once in Main before either builder runs; when true, the success and no-DLL notices are
    /// not shown.
    /// </summary>
    private static bool silentMode = false;

    /// <summary>
    /// Exact file names skipped by IgnoreFile, compared case-insensitively.
    /// </summary>
    private static readonly List<string> ignoreFiles = new List<string>()
        {"ATLLib.dll", "stdole.dll"};

    private static readonly string messageBoxCaption = My.MyProject.Application.Info.Title;
    private static readonly string EspritTngSetupKeyName = @"SOFTWARE\D.P.Technology\ESPRIT\20\Setup";

    [STAThread]
    public static void Main()
    {
        // GetCommandLineArgs includes the executable path at index 0, so "app.exe /s" gives a
        // count of 2 and enables silent mode.
        silentMode = Environment.GetCommandLineArgs().Count() > 1;

        if (silentMode)
        {
            CreateNewAssemblyInfoFile();
        }
        else
        {
            // Cancel, or closing the dialog, matches no case, so nothing is written.
            switch (MessageBox.Show(My.Resources.Resources.IncludeDefaultContents, messageBoxCaption,
                        MessageBoxButtons.YesNoCancel))
            {
                case DialogResult.Yes:
                    CopyAndModifyInstallationAssemblyInfoFile();
                    break;
                case DialogResult.No:
                    CreateNewAssemblyInfoFile();
                    break;
            }
        }
    }

    static String CommonDocs()
    {
        return Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments);
    }

    /// <summary>
    /// Returns true for DLLs that are neither listed nor loaded: names with the interop prefix, the
    /// ignoreFiles names and satellite assemblies ending in .resources.dll. Case is ignored, so
    /// "STDOLE.DLL" is skipped too.
    /// </summary>
    private static bool IgnoreFile(string filename)
    {
        if (filename.StartsWith("Interop.Esprit", StringComparison.OrdinalIgnoreCase))
            return true;
        else if (ignoreFiles.Any(item => filename.Equals(item, StringComparison.OrdinalIgnoreCase)))
            return true;
        else if (filename.EndsWith(".resources.dll", StringComparison.OrdinalIgnoreCase))
            return true;

        return false;
    }

    /// <summary>
    /// Seeds the lists from the install folder's file (empty if it is absent), scans DLLs in both
    /// the install folder and the shared-documents folder, and writes the result only into the
    /// shared-documents folder.
    /// </summary>
    private static void CopyAndModifyInstallationAssemblyInfoFile()
    {
        string installPath = GetInstallPath();
        string[] pathKBMModules = new string[] { Path.Combine(installPath, @"Data\KBM\KBMVBModules"), Path.Combine(CommonDocs(), @"Hexagon\ESPRIT EDGE\Data\KBM\KBMVBModules") };

        // Falls back to the older shared-documents layout; if neither folder exists, nothing is
        // scanned or written.
        if (!Directory.Exists(pathKBMModules[1]))
            pathKBMModules[1] = Path.Combine(CommonDocs(), @"D.P.Technology\ESPRIT TNG\Data\KBM\KBMVBModules");

        if (Directory.Exists(pathKBMModules[1]))
        {
            string[] pathAssemblyInfoFiles =
                new string[]
                {
                    Path.Combine(pathKBMModules[0], @"ESPRIT.KBMModules.AssemblyInfo"),
                    Path.Combine(pathKBMModules[1], @"ESPRIT.KBMModules.AssemblyInfo")
                };


            List<string> newReferenceItems;
            List<string> newImportItems;

            if (File.Exists(pathAssemblyInfoFiles[0]))
            {
                string[] installedAssemblies = File.ReadAllLines(pathAssemblyInfoFiles[0]);

                // Only lines starting with "Reference:" or "Imports:" (any case) carry over; other
                // lines in the installed file are dropped.
                newReferenceItems = installedAssemblies.Where(line => line.StartsWith("Reference:",
                    StringComparison.OrdinalIgnoreCase)).ToList();

                newImportItems = installedAssemblies.Where(line => line.StartsWith("Imports:",
                    StringComparison.OrdinalIgnoreCase)).ToList();
            }
            else
            {
                newReferenceItems = new List<string>();
                newImportItems = new List<string>();
            }


            foreach (var folder in pathKBMModules)
            {
                foreach (var filepath in Directory.GetFiles(folder, "*.dll"))
                {
                    Assembly assembly;
                    string filename = Path.GetFileName(filepath);

                    // The reference line is added before loading, so a DLL is listed even if it
                    // exports no browsable types.
                    if (IgnoreFile(filename))
                        continue;
                    else
                        newReferenceItems.Add("Reference:." + filename);

                    assembly = Assembly.LoadFrom(filepath);

                    string assemblyName = assembly.GetName().Name;

                    // For example, assembly Tools with browsable type Helper yields
                    // "Imports:Tools.Helper". The prefix is the assembly's simple name, not the
                    // type's namespace.
                    foreach (var type in assembly.GetExportedTypes())
                    {
                        AttributeCollection attributes = TypeDescriptor.GetAttributes(type);
                        BrowsableAttribute myAttribute = (BrowsableAttribute)attributes[typeof(BrowsableAttribute)];
                        if (myAttribute != null)
                        {
                            My.MyProject.Application.Log.WriteEntry($"{type.Name}: BrowsableAttribute was specified {myAttribute.Browsable}");
                            if (myAttribute.Browsable == true)
                                newImportItems.Add("Imports:" + assemblyName + "." + type.Name);
                        }
                        else
                        {
                            My.MyProject.Application.Log.WriteEntry($"{type.Name}: BrowsableAttribute was omitted.");
                        }
                    }
                }
            }


            if (newReferenceItems.Any() || newImportItems.Any())
            {
                // Seeded and scanned entries can repeat, so duplicates are removed. Union then
                // writes all Reference lines before the Imports lines and overwrites any existing
                // file.
                newReferenceItems = newReferenceItems.Distinct().ToList();
                newImportItems = newImportItems.Distinct().ToList();
                File.WriteAllLines(pathAssemblyInfoFiles[1], newReferenceItems.Union(newImportItems));

                if (!silentMode)
                    ShowMessageBox(My.Resources.Resources.AssemblyInfoFileCreated, pathAssemblyInfoFiles[1]);
            }
        }
    }

    /// <summary>
    /// Uses the shared-documents folder alone, ignoring any installed list, and overwrites the file
    /// in that folder.
    /// </summary>
    private static void CreateNewAssemblyInfoFile()
    {
        string pathKBMMOdule = Path.Combine(CommonDocs(), @"Hexagon\ESPRIT EDGE\Data\KBM\KBMVBModules");

        if (!Directory.Exists(pathKBMMOdule))
        {
            pathKBMMOdule = Path.Combine(CommonDocs(), @"D.P.Technology\ESPRIT TNG\Data\KBM\KBMVBModules");
        }

        if (Directory.Exists(pathKBMMOdule))
        {
            List<string> newReferenceItems = new();
            List<string> newImportItems = new();
            string pathAssemblyInfoFile = Path.Combine(pathKBMMOdule, @"ESPRIT.KBMModules.AssemblyInfo");


            string[] filesKBMMOdule = Directory.GetFiles(pathKBMMOdule, "*.dll");

            // An empty folder reports an error unless silent. If every DLL is ignored, both lists
            // stay empty, so nothing is written or shown.
            if (filesKBMMOdule.Any())
            {
                foreach (var filepath in filesKBMMOdule)
                {
                    Assembly assembly;
                    string filename = Path.GetFileName(filepath);

                    if (IgnoreFile(filename))
                        continue;
                    else
                        newReferenceItems.Add("Reference:." + filename);

                    assembly = Assembly.LoadFrom(filepath);

                    string assemblyName = assembly.GetName().Name;

                    foreach (var type in assembly.GetExportedTypes())
                    {
                        AttributeCollection attributes = TypeDescriptor.GetAttributes(type);
                        BrowsableAttribute myAttribute = (BrowsableAttribute)attributes[typeof(BrowsableAttribute)];

                        if (myAttribute != null)
                        {
                            My.MyProject.Application.Log.WriteEntry($"{type.Name}: BrowsableAttribute was specified {myAttribute.Browsable}");
                            if (myAttribute.Browsable == true)
                                newImportItems.Add("Imports:" + assemblyName + "." + type.Name);
                        }
                        else
                        {
                            My.MyProject.Application.Log.WriteEntry($"{type.Name}: BrowsableAttribute was omitted.");
                        }
                    }
                }

                if (newReferenceItems.Any() || newImportItems.Any())
                {
                    newReferenceItems = newReferenceItems.Distinct().ToList();
                    newImportItems = newImportItems.Distinct().ToList();
                    File.WriteAllLines(pathAssemblyInfoFile, newReferenceItems.Union(newImportItems));

                    if (!silentMode)
                        ShowMessageBox(My.Resources.Resources.AssemblyInfoFileCreated, pathAssemblyInfoFile);
                }
            }
            else if (!silentMode)
            {
                ShowMessageBox(My.Resources.Resources.ErrorNoDLLsFound, pathKBMMOdule);
            }
        }
    }

    /// <summary>
    /// Returns the InstallPath value from the Setup key under HKEY_LOCAL_MACHINE. If the key or
    /// value is missing, the resulting exception is rethrown to the caller.
    /// </summary>
    private static string GetInstallPath()
    {
        try
        {
            using var RegKey = Registry.LocalMachine.OpenSubKey(EspritTngSetupKeyName);
            return RegKey.GetValue("InstallPath").ToString();
        }
        catch (Exception)
        {
            throw;
        }
    }

    private static void ShowMessageBox(string message, string additionalInfo)
    {
        // Places the extra detail, here always a path, two line breaks below the message.
        MessageBox.Show(message + "\r\n\r\n" + additionalInfo, messageBoxCaption);
    }
}
