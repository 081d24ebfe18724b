using Microsoft.Win32;
using PatchInstaller;
using Xunit;

public class PatchInstallerTests
{
    static bool Init(string args, out string[] result)
    {
        result = new string[2];
        return new PatchInstallerHelper(args.Split(' ')).initPatchInstaller(ref result);
    }

    [Fact]
    public void MissingArgumentGivesTheHelp()
    {
        Assert.False(Init("/OEM KTM /productname KTM /ktversion 6.0 /upgradetype P", out var r));
        Assert.StartsWith("The name of the Windows Patch file (.msp) is not initialized.", r[0]);
        Assert.Equal(PatchInstallerHelper.DefaultTitle, r[1]);
    }

    [Fact]
    public void ProductNotInstalled()
    {
        Assert.False(Init("/mspfile a.msp /productname KSMS /ktversion 5.5 /OEM KSMA 5.5 /upgradetype P /patch 1 /servicepack 0", out var r));
        Assert.Contains("is not installed", r[0]);
    }

    [Fact]
    public void SameFixPackIsRefusedAndNextOneAccepted()
    {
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
}
