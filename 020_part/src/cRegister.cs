/*
 * Registers a COM API for the program in three steps. First, for each of two assemblies and for
 * each of 32-bit and 64-bit, its type library is exported and registered and its comhost DLL is
 * registered. Then the executable beside the tool is entered in HKLM as the local server for one
 * class ID. Register drives the sequence and prints progress. RegisterNETCore runs the external
 * tools for one assembly and bitness, and RegisterNETCoreMain writes the registry keys. Both
 * helpers catch exceptions from their main work, print them and return false, so one failed
 * assembly does not stop the next.
 */
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;

internal class cRegister
{
    /// <summary>
    /// "Done!" is printed only after a step returns true. A false result does not stop the loop or
    /// skip the executable step.
    /// </summary>
    internal static void Register()
    {
        string exeName = Program.PROGNAME + ".exe";
        // Each ProgID constant doubles as the DLL file name, e.g. "SAP2000v1.dll".
        List<string> asmList = new List<string>();
        asmList.Add(Program.PROGID_CSIAPIV1 + ".dll");
        asmList.Add(Program.PROGID_PROGV2 + ".dll");
        Console.WriteLine();
        Console.WriteLine("*** SAP2000 API Registration Tool ***");
        Console.WriteLine();
        foreach (string asm in asmList)
        {
            Console.WriteLine(" Registering {0} (32 bit)...", asm);
            if (RegisterNETCore(asm, true))
            {
                Console.WriteLine("Done!");
            }
            Console.WriteLine(" Registering {0} (64 bit)...", asm);
            if (RegisterNETCore(asm, false))
            {
                Console.WriteLine("Done!");
            }
        }
        Console.WriteLine();
        Console.WriteLine(" Registering {0}: ", exeName);
        // The executable is looked up in the tool's own folder, not the current directory.
        string exePath = Path.Combine(AppContext.BaseDirectory, exeName);
        Console.Write("  at {0} ", exePath);
        // Without the executable there is no path to record as the COM server, so the registry
        // step is skipped. The assemblies have already been processed by this point.
        if (!File.Exists(exePath))
        {
            Console.WriteLine();
            Console.WriteLine("File not found!");
            return;
        }
        FileVersionInfo appInfo = FileVersionInfo.GetVersionInfo(exePath);
        string exeVersion = string.Format("{0}.{1}.{2}.0", appInfo.ProductMajorPart, appInfo.ProductMinorPart, appInfo.ProductBuildPart);
        Console.WriteLine("  version {0} ", exeVersion);
        if (RegisterNETCoreMain(exePath, exeVersion))
        {
            Console.WriteLine("Done!");
        }
    }

    /// <summary>
    /// Writes a ProgID-to-CLSID mapping and its reverse under HKLM\Software\Classes and points the
    /// class's LocalServer32 at the executable. Registry.SetValue creates any missing keys along
    /// each path. Writing to HKLM needs administrative rights. If a write is refused, the catch
    /// returns false, and any keys written before it stay in place.
    /// </summary>
    internal static bool RegisterNETCoreMain(string fullPathToExe, string exeVersion)
    {
        try
        {
            // HKLM\Software\Classes\ZENLELIX.SAP2000.API.SapObject
            Registry.SetValue("HKEY_LOCAL_MACHINE\\Software\\Classes\\" +
                   Program.PROGID_APIOBJECT, "", Program.PROGID_APIOBJECT);


            // HKLM\Software\Classes\ZENLELIX.SAP2000.API.SapObject\CLSID
            Registry.SetValue("HKEY_LOCAL_MACHINE\\Software\\Classes\\" +
                Program.PROGID_APIOBJECT + "\\CLSID", "", Program.CLSID_APIOBJECT);

            // HKLM\Software\Classes\CLSID\{B6B21850-FB75-41DE-85EC-BC9DBEC69BD3}
            Registry.SetValue("HKEY_LOCAL_MACHINE\\Software\\Classes\\" +
                "CLSID\\" + Program.CLSID_APIOBJECT, "", Program.PROGID_APIOBJECT);

            // HKLM\Software\Classes\CLSID\{B6B21850-FB75-41DE-85EC-BC9DBEC69BD3}\LocalServer32
            StringBuilder localServerKeyName = new StringBuilder();
            localServerKeyName.Append("HKEY_LOCAL_MACHINE\\Software\\Classes\\");
            localServerKeyName.Append("CLSID\\");
            localServerKeyName.Append(Program.CLSID_APIOBJECT);
            localServerKeyName.Append("\\LocalServer32");
            // The key path is kept so the version subkey can be built beneath it.
            string localServerKeyString = localServerKeyName.ToString();
            // The default value of LocalServer32 is the exact path COM launches. A path containing
            // spaces is stored quoted.
            Registry.SetValue(localServerKeyString, "", "\"" + fullPathToExe + "\"");

            // HKLM\Software\Classes\CLSID\{B6B21850-FB75-41DE-85EC-BC9DBEC69BD3}\LocalServer32\<version>
            Registry.SetValue(localServerKeyString + "\\" + exeVersion, "", fullPathToExe);

            // HKLM\Software\Classes\CLSID\{B6B21850-FB75-41DE-85EC-BC9DBEC69BD3}\ProgId
            Registry.SetValue("HKEY_LOCAL_MACHINE\\Software\\Classes\\" +
                "CLSID\\" + Program.CLSID_APIOBJECT + "\\ProgId", "", Program.PROGID_APIOBJECT);

            return true;
        }
        catch (Exception ex)
        {
            // Only the message reaches the console; the caller sees just the false result.
            Console.WriteLine("Error: " + ex.Message);
            return false;
        }
    }

    /// <summary>
    /// Registers one assembly for one bitness by running dscom tlbexport, then dscom tlbregister,
    /// then regsvr32 on its comhost DLL, all taken from NativeAPI\x86 or NativeAPI\x64. It returns
    /// true whenever no exception escapes, even if a tool could not start or exited non-zero; those
    /// cases are only printed.
    /// </summary>
    internal static bool RegisterNETCore(string assemblyName, bool is32bit)
    {
        // e.g. "SAP2000v1.dll" becomes "SAP2000v1.tlb", written beside the assembly.
        string tlbDllName = Path.ChangeExtension(assemblyName, "tlb");

        string inFilePath = "";
        string outFilePath = "";
        string execPath = "";
        // The 32-bit pass uses dscom32.exe and the 64-bit pass uses dscom.exe, each in its own
        // subfolder.
        if (is32bit)
        {
            inFilePath = @"NativeAPI\" + @"x86\" + assemblyName;
            outFilePath = @"NativeAPI\" + @"x86\" + tlbDllName;
            execPath = @"NativeAPI\" + @"x86\" + @"dscom32.exe";
        }
        else
        {
            inFilePath = @"NativeAPI\" + @"x64\" + assemblyName;
            outFilePath = @"NativeAPI\" + @"x64\" + tlbDllName;
            execPath = @"NativeAPI\" + @"x64\" + @"dscom.exe";
        }

        try
        {
            // Records an Application event log entry. Creating a source needs administrative
            // rights, and any exception here is swallowed so logging cannot stop the registration.
            string eventSource = "RegisterETABS";
            string eventLogName = "Application";
            string message = "Registering " + inFilePath + " with " + execPath;
            if (!EventLog.SourceExists(eventSource))
            {
                EventLog.CreateEventSource(eventSource, eventLogName);
            }
            EventLog.WriteEntry(eventSource, message);
        }
        catch (Exception)
        {
        }

        // The input and output paths are made absolute here so the external tools get full paths.
        // execPath is made absolute too, so the dscom tool is resolved against the application
        // folder rather than the process environment.
        inFilePath = Path.Combine(AppContext.BaseDirectory, inFilePath);
        outFilePath = Path.Combine(AppContext.BaseDirectory, outFilePath);
        execPath = Path.Combine(AppContext.BaseDirectory, execPath);
        try
        {
            string arguments = " --silent";

            // e.g. tlbexport "<base>\NativeAPI\x64\SAP2000v1.dll" --out
            // "<base>\NativeAPI\x64\SAP2000v1.tlb" --silent.
            arguments = "tlbexport \"" + inFilePath + "\"" +
                " --out \"" + outFilePath + "\"" + arguments;
            Process procExport = new Process();
            ProcessStartInfo startInfoExport = procExport.StartInfo;
            startInfoExport.FileName = execPath;
            startInfoExport.Arguments = arguments;
            startInfoExport.WindowStyle = ProcessWindowStyle.Hidden;
            if (!procExport.Start())
            {
                Console.WriteLine("Error: Could not export type library: " + assemblyName);
            }
            else
            {
                // Waiting is required because the next step registers the .tlb file that this
                // process writes.
                procExport.WaitForExit();
                if (procExport.ExitCode != 0)
                {
                    Console.WriteLine("Error: Failed to export type library: " + assemblyName);
                }
            }

            // The export arguments are cleared, so tlbregister receives only the quoted .tlb path.
            arguments = "";
            arguments = "tlbregister \"" + outFilePath + "\"" + arguments;
            Process procRegister = new Process();
            ProcessStartInfo startInfoRegister = procRegister.StartInfo;
            startInfoRegister.FileName = execPath;
            startInfoRegister.Arguments = arguments;
            startInfoRegister.WindowStyle = ProcessWindowStyle.Hidden;
            if (!procRegister.Start())
            {
                Console.WriteLine("Error: Could not register type library:" +
                    tlbDllName);
            }
            else
            {
                procRegister.WaitForExit();
                if (procRegister.ExitCode != 0)
                {
                    Console.WriteLine("Error: Failed to register type library:" +
                        tlbDllName);
                }
            }

            string comhostDllName = Path.ChangeExtension(assemblyName, "comhost.dll");
            // ChangeExtension replaces only the final ".dll", so "...\x64\SAP2000v1.dll" becomes
            // "...\x64\SAP2000v1.comhost.dll", expected beside the assembly.
            string comhostPath = Path.ChangeExtension(inFilePath, "comhost.dll");
            // /s keeps regsvr32 from showing a result dialog, so its outcome is seen only through
            // the exit code.
            arguments = "/s " + "\"" + comhostPath + "\"";
            Process procRegister32 = new Process();
            ProcessStartInfo startInfoRegister32 = procRegister32.StartInfo;
            // Unlike execPath, this name is not combined with the application folder.
            startInfoRegister32.FileName = "regsvr32.exe";
            startInfoRegister32.Arguments = arguments;
            startInfoRegister32.WindowStyle = ProcessWindowStyle.Hidden;
            if (!procRegister32.Start())
            {
                Console.WriteLine("Error: Could not register comhost dll: " +
                    comhostDllName);
            }
            else
            {
                // Waiting ensures each pass finishes before the next assembly or bitness starts.
                procRegister32.WaitForExit();
                if (procRegister32.ExitCode != 0)
                {
                    Console.WriteLine("Error: Failed to register comhost dll: " +
                        comhostDllName);
                }
            }

            return true;
        }
        catch (Exception ex)
        {
            // Any exception here skips the remaining tool runs for this assembly and bitness.
            Console.WriteLine("Error: " + ex.Message);
            return false;
        }
    }
}
