/*
 * Registers the service with Windows at setup time. The constructor builds a process installer and
 * a service installer with designer defaults: LocalSystem, a fixed display name and a fixed
 * service name. Install overrides the account, credentials, display name and start mode from
 * environment variables and then calls base.Install. After that it edits the service's registry
 * key to add a description and, for LocalSystem, the interactive flag. Uninstall removes the key's
 * Parameters subtree and then always runs base.Uninstall.
 */
using Microsoft.VisualBasic;
using System;
using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.ServiceProcess;


namespace Galtarix.Server.ExtractionService4
{
    /// <summary>
    /// RunInstaller(true) lets installer tools find this class in the assembly by reflection.
    /// </summary>
    [RunInstaller(true)]
    public class ProjectInstaller : Installer
    {

        //Installer overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public ProjectInstaller()
        {

            //This call is required by the Component Designer.
            InitializeComponent();

        }

        private System.ComponentModel.IContainer components;

        //Required by the Component Designer
        private ServiceProcessInstaller _ServiceProcessInstaller1;

        internal virtual ServiceProcessInstaller ServiceProcessInstaller1
        {
            get
            {
                return _ServiceProcessInstaller1;
            }
            set
            {
                _ServiceProcessInstaller1 = value;
            }
        }

        private ServiceInstaller _ServiceInstaller1;

        internal virtual ServiceInstaller ServiceInstaller1
        {
            get
            {
                return _ServiceInstaller1;
            }
            set
            {
                _ServiceInstaller1 = value;
            }
        }

        //NOTE: The following procedure is required by the Component Designer
        //It can be modified using the Component Designer.
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            ServiceProcessInstaller1 = new ServiceProcessInstaller();
            ServiceInstaller1 = new ServiceInstaller();
            //
            //ServiceProcessInstaller1
            //
            ServiceProcessInstaller1.Account = ServiceAccount.LocalSystem;
            ServiceProcessInstaller1.Password = null;
            ServiceProcessInstaller1.Username = null;
            //
            //ServiceInstaller1
            //
            ServiceInstaller1.DisplayName = "Galtarix Extraction Service 4";
            ServiceInstaller1.ServiceName = "ExtractionService4";
            //
            //ProjectInstaller
            //
            Installers.AddRange(new Installer[] {
				ServiceProcessInstaller1,
				ServiceInstaller1
			});


        }

        public override void Install(System.Collections.IDictionary stateSaver)
        {
            ServiceAccount Account;
          
            string Username;
            bool Interactive = false;
            string DisplayName;
            string Description;
            string Password;

            Username = Environment.GetEnvironmentVariable("Galtarix.Username");
            Password = Environment.GetEnvironmentVariable("Galtarix.Password");

            // Strings.Len returns 0 for null, so an unset variable counts as empty and selects
            // LocalSystem.
            if (Strings.Len(Username) > 0)
            {
                Account = ServiceAccount.User;
            }
            else
            {
                Account = ServiceAccount.LocalSystem;
                string strInteractive = Environment.GetEnvironmentVariable("Galtarix.Interactive");
                // Interactive defaults to on: an unset or empty variable, or exactly "1", turns it
                // on, while any other value such as "0" or "yes" leaves it off.
                if (Strings.Len(strInteractive) == 0 || string.CompareOrdinal(strInteractive, "1") == 0)
                {
                    Interactive = true;
                }
            }

            DisplayName = System.Environment.GetEnvironmentVariable("Galtarix.DisplayName");
            if (Strings.Len(DisplayName) == 0)
            {
                DisplayName = "Galtarix Extraction Service 4";
            }

            Description = Environment.GetEnvironmentVariable("Galtarix.Description");
            if (Strings.Len(Description) == 0)
            {
                Description = "Performs OCR, classification and extraction on single documents.";
            }

            try
            {
                // Start mode is always Manual; no environment variable changes it.
                ServiceInstaller1.StartType = ServiceStartMode.Manual;
                ServiceProcessInstaller1.Account = Account;
                // Credentials are assigned only for a user account; for LocalSystem they stay null
                // as set in InitializeComponent.
                if (Account == ServiceAccount.User)
                {
                    ServiceProcessInstaller1.Password = Password;
                    ServiceProcessInstaller1.Username = Username;
                }
                ServiceInstaller1.DisplayName = DisplayName;

                // base.Install creates the service entry, so the registry key opened below exists
                // only after this call.
                base.Install(stateSaver);

                // Set the description for the service and enable/disable interactive
                // based on if we are using the local system account or a user account

                Microsoft.Win32.RegistryKey oSystemKey;
                Microsoft.Win32.RegistryKey oKey;
                Microsoft.Win32.RegistryKey oKey2;
                Microsoft.Win32.RegistryKey oKey3;

                oSystemKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(@"System");
                oKey = oSystemKey.OpenSubKey(@"CurrentControlSet");
                oKey3 = oKey.OpenSubKey(@"Services");
                // Opened writable so Description and Type can be set; the name must match
                // ServiceInstaller1.ServiceName, which is the key base.Install created.
                oKey2 = oKey3.OpenSubKey(ServiceInstaller1.ServiceName, true);
                oKey2.SetValue("Description", Description);
                // GetValue returns null when Type is absent, in which case the interactive step is
                // skipped.
                if (Account == ServiceAccount.LocalSystem && !(oKey2.GetValue("Type") == null))
                {
                    if (Interactive)
                    {
                        // ORs in 256 (0x100), the Windows interactive-process bit; for example, a
                        // Type of 16 becomes 272.
                        oKey2.SetValue("Type", (int)oKey2.GetValue("Type") | 256);
                    }
                    else
                    {
                        // Writes back the current Type value unchanged.
                        oKey2.SetValue("Type", oKey2.GetValue("Type"));
                    }
                }
                oKey2.Close();
                oKey3.Close();
                oKey.Close();
                oSystemKey.Close();
            }
            catch (Exception e)
            {
                // Logs the failure to the console and rethrows so the installer framework sees it
                // and can roll back.
                Console.WriteLine("An exception was thrown during service installation:\\n" + e.ToString());
                throw;
            }
        }


        public override void Uninstall(IDictionary savedState)
        {
            try
            {
                Microsoft.Win32.RegistryKey oSystemKey;
                Microsoft.Win32.RegistryKey oKey;
                Microsoft.Win32.RegistryKey oKey2;
                Microsoft.Win32.RegistryKey oKey3;

                oSystemKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(@"System");
                oKey = oSystemKey.OpenSubKey(@"CurrentControlSet");
                oKey3 = oKey.OpenSubKey(@"Services");
                oKey2 = oKey3.OpenSubKey(ServiceInstaller1.ServiceName, true);
                // DeleteSubKeyTree throws when Parameters does not exist; the catch below logs
                // that and uninstall carries on.
                oKey2.DeleteSubKeyTree("Parameters");
                oKey2.Close();
                oKey3.Close();
                oKey.Close();
                oSystemKey.Close();
            }
            catch (Exception e)
            {
                Console.WriteLine("Exception encountered while uninstalling service:\\n" + e.ToString());
            }
            finally
            {
                // The finally block makes base.Uninstall run even when the registry cleanup
                // failed, so the service entry is still removed.
                base.Uninstall(savedState);
            }
        }

    }
}
