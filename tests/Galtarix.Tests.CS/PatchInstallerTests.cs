/*
 * Exercises PatchInstallerHelper in process, through its argument check and its exit-code
 * mappings, and runs PatchInstaller.exe end to end as a child mono process. The end-to-end tests
 * build a Mono file registry and a working folder under m_Folder, which gets a fresh name for each
 * test class instance and is deleted in Dispose. The in-process tests write to the registry that
 * the test process itself sees.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Microsoft.Win32;
using PatchInstaller;
using Xunit;

public class PatchInstallerTests : IDisposable
{
    readonly string m_Folder = Path.Combine(Path.GetTempPath(), "PatchInstaller" + Guid.NewGuid().ToString("N"));

    public void Dispose()
    {
        if (Directory.Exists(m_Folder)) Directory.Delete(m_Folder, true);
    }
    /// <summary>
    /// Splits args at single spaces, so each value must be one word, and returns the helper's
    /// verdict. The result array gets two slots: the tests read [0] as the message, or as the .msp
    /// name on success, and [1] as the title.
    /// </summary>
    static bool Init(string args, out string[] result)
    {
        result = new string[2];
        return new PatchInstallerHelper(args.Split(' ')).initPatchInstaller(ref result);
    }

    [Fact]
    public void MissingArgumentGivesTheHelp()
    {
        // The same help text comes back whichever argument is missing: here /mspfile is absent,
        // and in the second call /ktversion, /OEM and /upgradetype are.
        Assert.False(Init("/OEM KTM /productname KTM /ktversion 6.0 /upgradetype P", out var r));
        Assert.StartsWith("The name of the Windows Patch file (.msp) is not initialized.", r[0]);
        Assert.Equal(PatchInstallerHelper.DefaultTitle, r[1]);
        Assert.False(Init("/mspfile a.msp /productname KTM", out r));
        Assert.StartsWith("The name of the Windows Patch file (.msp) is not initialized.", r[0]);
    }

    [Fact]
    public void ProductNotInstalled()
    {
        // No registry key is written for this product, so the installation check fails.
        Assert.False(Init("/mspfile a.msp /productname KSMS /ktversion 5.5 /OEM KSMA 5.5 /upgradetype P /patch 1 /servicepack 0", out var r));
        Assert.Contains("is not installed", r[0]);
    }

    [Fact]
    public void SameFixPackIsRefusedAndNextOneAccepted()
    {
        // Marks fix pack 2 of version 4.0 as installed, so /patch 2 is then refused while /patch 3
        // passes and hands back its .msp name.
        using (var key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix\Transformation Toolkit"))
            key.SetValue("CurrentVersion", "4.0");
        using (var key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix\Transformation Toolkit\4.0"))
        {
            key.SetValue("Patch", "2");
            key.SetValue("ServicePack", "0");
        }
        Assert.False(Init("/mspfile a.msp /productname KTT /ktversion 4.0 /OEM KTT 4.0 /upgradetype P /patch 2 /servicepack 0", out var r));
        Assert.Contains("already installed", r[0]);
        Assert.True(Init("/mspfile b.msp /productname KTT /ktversion 4.0 /OEM KTT 4.0 /upgradetype P /patch 3 /servicepack 0", out r));
        Assert.Equal("b.msp", r[0]);
    }

    [Fact]
    public void ExitCodesMapToMessagesAndTermination()
    {
        var helper = new PatchInstallerHelper(new[] { "/OEM", "KTM" });
        // 3010 is Windows Installer's reboot-required code and maps to no message, 1602 is the
        // user's cancel and 1603 a fatal error; an unlisted code such as 42 counts as an error.
        Assert.Equal(string.Empty, helper.GetErrorMessage(3010));
        Assert.Contains("(1603)", helper.GetErrorMessage(1603));
        bool reboot = false, error = false, canceled = false;
        PatchInstallerHelper.GetTerminationInfo(1602, ref reboot, ref error, ref canceled);
        Assert.True(canceled && !error && !reboot);
        PatchInstallerHelper.GetTerminationInfo(3010, ref reboot, ref error, ref canceled);
        Assert.True(reboot && !error);
        PatchInstallerHelper.GetTerminationInfo(42, ref reboot, ref error, ref canceled);
        Assert.True(error);
    }

    /// <summary>
    /// Runs PatchInstaller.exe as start.sh starts it, in the test's folder, with the stand-ins of the Windows tools
    /// on PATH and a registry of the test's making: each value is {key under HKLM, name, value}, in Mono's file registry.
    /// </summary>
    string RunPatchInstaller(string args, params string[][] values)
    {
        // Mono's file registry keeps each key as a folder under LocalMachine, with its path
        // lowercased and / as separator, holding one values.xml; grouping by key writes all of a
        // key's values into that one file.
        string registry = Path.Combine(m_Folder, "registry");
        foreach (var key in values.GroupBy(v => v[0]))
        {
            string dir = Path.Combine(registry, "LocalMachine", key.Key.ToLowerInvariant().Replace('\\', '/'));
            Directory.CreateDirectory(dir);
            new XElement("values", key.Select(v => new XElement("value", new XAttribute("name", v[1]), new XAttribute("type", "string"), v[2]))).Save(Path.Combine(dir, "values.xml"));
        }
        string bin = Path.GetDirectoryName(typeof(PatchInstallerHelper).Assembly.Location);
        // The arguments are appended unquoted, so the child gets them split at spaces.
        var start = new ProcessStartInfo("mono", "\"" + Path.Combine(bin, "PatchInstaller.exe") + "\" " + args)
        {
            UseShellExecute = false, RedirectStandardOutput = true, WorkingDirectory = m_Folder
        };
        start.EnvironmentVariables["MONO_REGISTRY_PATH"] = registry;
        // The tools in stubs/WindowsTools, a sibling of the bin folder, are found ahead of any on
        // the inherited PATH.
        start.EnvironmentVariables["PATH"] = Path.Combine(bin, "..", "stubs", "WindowsTools") + Path.PathSeparator + Environment.GetEnvironmentVariable("PATH");
        using (var process = Process.Start(start))
        {
            // Output is read to the end before WaitForExit so that the child cannot block on a
            // full stdout pipe.
            string output = process.StandardOutput.ReadToEnd();
            process.WaitForExit();
            return output;
        }
    }

    [Fact]
    public void FixPack_OnTheInstalledProduct_IsAppliedByMsiexec()
    {
        Directory.CreateDirectory(m_Folder);
        File.WriteAllText(Path.Combine(m_Folder, "fix5.msp"), "patch");
        string output = RunPatchInstaller("/mspfile fix5.msp /productname T /ktversion 4.0 /OEM KTM 4.0 /upgradetype P /patch 5 /servicepack 0",
            new[] { @"SOFTWARE\Galtarix\Transformation", "ProductName", PatchInstallerHelper.DefaultTitle },
            new[] { @"SOFTWARE\Galtarix\Transformation", "CurrentVersion", "4.0" },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "Patch", "4" },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "ServicePack", "0" });
        Assert.Contains("The Galtarix Transformation Modules 4.0.0.5 has been successfully installed.", output);
    }

    [Fact]
    public void ThinClientFixPack_ListsTheMergeLogWithAConflict()
    {
        // The web server's install path, given as WebServerInstallPath, holds the merge logs: only
        // a.merge.log contains CONFLICT FOUND, so only that file is listed.
        string web = Path.Combine(m_Folder, "web");
        Directory.CreateDirectory(web);
        File.WriteAllText(Path.Combine(m_Folder, "tc2.msp"), "patch");
        File.WriteAllText(Path.Combine(web, "a.merge.log"), "web.config: CONFLICT FOUND in appSettings");
        File.WriteAllText(Path.Combine(web, "b.merge.log"), "web.config: merged");
        string output = RunPatchInstaller("/mspfile tc2.msp /productname T /ktversion 4.0 /OEM KTM Thin Client Server /upgradetype P /patch 2 /servicepack 0 /rqktmpatch 3",
            new[] { @"SOFTWARE\Galtarix\Transformation", "ProductName", PatchInstallerHelper.DefaultTitle },
            new[] { @"SOFTWARE\Galtarix\Transformation", "WebServerVersion", "4.0" },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "WebServerPatch", "1" },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "WebServerInstallPath", web },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "Patch", "3" });
        Assert.Contains("has been successfully installed.", output);
        Assert.Contains("CONFLICT FOUND: " + Path.Combine(web, "a.merge.log"), output);
        Assert.DoesNotContain("b.merge.log", output);

        // A language pack takes no /servicepack.
        File.WriteAllText(Path.Combine(m_Folder, "lp.msp"), "patch");
        // The second run has no WebServerPatch value and passes /language instead of /patch.
        output = RunPatchInstaller("/mspfile lp.msp /productname T /ktversion 4.0 /OEM KTM Thin Client Server /upgradetype LP /language fr /rqktmpatch 3",
            new[] { @"SOFTWARE\Galtarix\Transformation", "ProductName", PatchInstallerHelper.DefaultTitle },
            new[] { @"SOFTWARE\Galtarix\Transformation", "WebServerVersion", "4.0" },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "WebServerInstallPath", web },
            new[] { @"SOFTWARE\Galtarix\Transformation\4.0", "Patch", "3" });
        Assert.Contains("has been successfully installed.", output);
    }
}
