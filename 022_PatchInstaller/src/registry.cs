using Microsoft.Win32;

namespace PatchInstaller
{
    /// <summary>
    /// Opens a subkey in the 64-bit or the 32-bit view of the registry, whatever the bitness of this process.
    /// </summary>
    static class registry
    {
        public enum RegWow64Options
        {
            KEY_WOW64_64KEY = 0x0100,
            KEY_WOW64_32KEY = 0x0200
        }

        public static RegistryKey _openSubKey(RegistryKey parentKey, string subKeyName, bool writable, RegWow64Options options)
        {
            var hive = parentKey.Name == Registry.CurrentUser.Name ? RegistryHive.CurrentUser : RegistryHive.LocalMachine;
            var view = options == RegWow64Options.KEY_WOW64_64KEY ? RegistryView.Registry64 : RegistryView.Registry32;
            return RegistryKey.OpenBaseKey(hive, view).OpenSubKey(subKeyName, writable);
        }
    }
}
