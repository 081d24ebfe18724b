/*
 * Lets the helper check the arguments and fill a two-slot result, runs msiexec /p on the path in
 * its first slot, then prints the outcome and any merge conflicts.
 */
using System;
using System.Diagnostics;

namespace PatchInstaller
{
    /// <summary>
    /// PatchInstaller.exe: checks the arguments and the installed product, then lets msiexec apply the .msp file.
    /// </summary>
    static class Program
    {
        static int Main(string[] args)
        {
            var helper = new PatchInstallerHelper(args);
            var result = new string[2];
            // On failure the slots are printed as "second: first" and 1 is returned without
            // starting msiexec.
            if (!helper.initPatchInstaller(ref result))
            {
                Console.WriteLine(result[1] + ": " + result[0]);
                return 1;
            }

            // Quoting keeps a path with spaces as one argument.
            var msiexec = Process.Start("msiexec", "/p \"" + result[0] + "\"");
            msiexec.WaitForExit();
            bool rebootRequired = false, errorOccurred = false, userCanceled = false;
            PatchInstallerHelper.GetTerminationInfo(msiexec.ExitCode, ref rebootRequired, ref errorOccurred, ref userCanceled);
            Console.WriteLine(errorOccurred ? helper.GetErrorMessage(msiexec.ExitCode) :
                helper.getTextVariable(userCanceled ? "SetupCanceled" : "SetupFinished"));
            foreach (var conflict in helper.CheckMergeConflicts())
                Console.WriteLine("CONFLICT FOUND: " + conflict);
            return msiexec.ExitCode;
        }
    }
}
