// Stand-in for the outside Windows tools that the register and unregister tools start:
// dscom's dscom.exe / dscom32.exe (tlbexport, tlbregister, tlbunregister) and regsvr32.exe.
// COM type libraries and comhost libraries do not exist on this machine, so this plain program
// only checks that the file it is given exists, writes the exported type library file, and
// answers with the tools' exit codes (0 done, 1 failed). The build copies it under each name.
using System;
using System.IO;
using System.Linq;

internal static class NativeTools
{
    private static int Main(string[] args)
    {
        string[] files = args.Where(a => !a.StartsWith("-") && !(a.Length == 2 && a[0] == '/')).ToArray();
        if (files.Length == 0) return 1;
        if (files[0] == "tlbexport")
        {
            int outIndex = Array.IndexOf(args, "--out");
            if (files.Length < 3 || outIndex < 0 || !File.Exists(files[1])) return 1;
            File.WriteAllText(args[outIndex + 1], "");
            return 0;
        }
        if (files[0] == "tlbregister" || files[0] == "tlbunregister")
        {
            return files.Length > 1 && File.Exists(files[1]) ? 0 : 1;
        }
        return File.Exists(files[0]) ? 0 : 1;
    }
}
