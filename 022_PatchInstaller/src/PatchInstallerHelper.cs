/*
 * Decides whether an .msp package may be installed, and supplies the texts and flags around its
 * msiexec run. The package can be a fix pack, service pack or language pack. The constructor turns
 * the command line into a switch dictionary and sets the product flags from the /OEM value.
 * initPatchInstaller then checks the required switches, builds all user-facing texts, reads the
 * installed state from the registry and compares the two in checkPatchValidity and
 * checkTCDependencies. The product flags pick every registry path, registry view and message, so
 * they must be set before anything else runs; after the install, GetErrorMessage,
 * GetTerminationInfo and CheckMergeConflicts interpret the outcome.
 */
using System;
using System.IO;
using System.Linq;
using System.Collections.Generic;
using Microsoft.Win32;

namespace PatchInstaller
{
    class PatchInstallerHelper
    {
        // constants
        public const string DefaultTitle = "Galtarix Transformation Modules";

        /// <summary>
        /// Matched against the end of /OEM, not the start, so any text before it still selects
        /// thin-client mode.
        /// </summary>
        private const string KTM_THIN_CLIENT_OEM = "Thin Client Server";
        /// <summary>
        /// Matched against the start of /OEM in the constructor, as are the two prefixes below.
        /// </summary>
        private const string KSMS_OEM = "KSMS";
        private const string KSMSAdmin_OEM = "KSMA";
        private const string KSMSRegistryVersion = "5.5";
        /// <summary>
        /// Also used with Contains in setTextVariables to choose the product name.
        /// </summary>
        private const string KTT_OEM = "KTT";
        /// <summary>
        /// Value names under a Languages registry key that belong to the base install.
        /// ExistsLanguagesInstalledForSelectedProduct counts any other value name there as an
        /// installed language pack. The match is exact and case-sensitive.
        /// </summary>
        private readonly string[] KT_NATIVE_LANGUAGE_KEYNAMES = new string[] { "en", "en-GB", "de", "en-US" };

        /// <summary>
        /// Static so that message boxes shown elsewhere can read one caption. initPatchInstaller
        /// sets it to the product name with version once the switches pass the check; it stays
        /// empty when they fail.
        /// </summary>
        public static string MessageBoxCaption = string.Empty;


        // PROPERTIES
        #region PROPERTIES
        public bool IsThinClient
        {
            get;
            // Settable inside the assembly and subclasses; checkTCDependencies switches it off and
            // back on around a registry read.
            protected internal set;
        }

        /// <summary>
        /// These public flags and IsThinClient are set once from /OEM in the constructor and then
        /// steer registry paths, registry views and texts.
        /// </summary>
        public bool IsKSMS;

        public bool IsKSMSAdmin;

        public bool IsKTT;

        public bool IsKTM;

        public bool IsLanguagePack
        {
            get;
            protected internal set;
        }
        #endregion


        // FIELDS
        private string[] RawArgs;
        /// <summary>
        /// Switch names without the leading '/' mapped to their values. Flags given without a value
        /// hold "1". Keys are case-sensitive.
        /// </summary>
        private Dictionary<string, string> CmdLnArgs;
        /// <summary>
        /// Installed state read from the registry: ktversion, patch, servicepack, FullOEMName and,
        /// when recognised, OEM. It is filled only after the switch check in initPatchInstaller.
        /// </summary>
        private Dictionary<string, string> RegArgs;
        /// <summary>
        /// Stays null until initPatchInstaller passes the switch check, so getTextVariable and
        /// checkPatchValidity depend on that call coming first.
        /// </summary>
        private Dictionary<string, string> TextVariables;

        // language abbreviations and native names
        private Dictionary<string, string> dictLanguages;


        // CTOR
        public PatchInstallerHelper(string[] args)
        {
            // store args internally
            RawArgs = args;

            // create dictionary with supported languages
            this.dictLanguages = new Dictionary<string, string>();
            // The only codes setTextVariables can look up for a language pack; a /language code
            // outside this list makes that lookup throw KeyNotFoundException. The base languages
            // in KT_NATIVE_LANGUAGE_KEYNAMES are not part of this list.
            this.dictLanguages.Add("cs", "Czech");
            this.dictLanguages.Add("es", "Spanish");
            this.dictLanguages.Add("fr", "French");
            this.dictLanguages.Add("it", "Italian");
            this.dictLanguages.Add("ja", "Japanese");
            this.dictLanguages.Add("pl", "Polish");
            this.dictLanguages.Add("pt-BR", "Brazilian");
            this.dictLanguages.Add("ru", "Russian");
            this.dictLanguages.Add("sv-SE", "Swedish");
            this.dictLanguages.Add("zh-CN", "Simplified Chinese");

            // initialize dictionaries
            CmdLnArgs = new Dictionary<string, string>();

            // store provided cmd line arguments to local dictionary
            CmdLnArgs = returnCommandLineArgs(RawArgs);

            // determine which product patcher is used
            string oem = CmdLnArgs.ContainsKey("OEM") ? CmdLnArgs["OEM"] : string.Empty;
            // A missing /OEM gives an empty string, so all four tests fail and IsKTM ends up true.
            // Example: "/OEM KSMS 5.5" sets only IsKSMS, and "/OEM KTM Thin Client Server" sets
            // only IsThinClient.
            IsThinClient = oem.EndsWith(KTM_THIN_CLIENT_OEM);
            IsKSMS = oem.StartsWith(KSMS_OEM) && !oem.StartsWith(KSMSAdmin_OEM);
            IsKSMSAdmin = oem.StartsWith(KSMSAdmin_OEM);
            IsKTT = oem.StartsWith(KTT_OEM);
            // Fallback product, true only when no other flag was set. Two flags can both be true,
            // for example with an OEM that starts with "KTT" and ends with "Thin Client Server";
            // returnRegistryArgs and setTextVariables test IsThinClient first.
            IsKTM = !IsThinClient && !IsKSMS && !IsKSMSAdmin && !IsKTT;
        }


        // METHODS
        public bool initPatchInstaller(ref string[] result)
        {
            // check if the provided command line arguments are sufficient
            if (checkCommandLineArgs(CmdLnArgs))
            {
                // list of text variables
                TextVariables = new Dictionary<string, string>();

                // initialize text variables
                TextVariables = setTextVariables(CmdLnArgs);

                // MessageBox captions (have to be set extra as static for all MessageBoxes)
                PatchInstallerHelper.MessageBoxCaption = TextVariables["MessageBoxCaption"];

                // registry settings (needed as last check)
                RegArgs = new Dictionary<string, string>();
                // Read only after the text variables exist, because checkPatchValidity uses
                // RegArgs but takes its error texts from TextVariables. Which registry paths are
                // read depends on the product flags set in the constructor.
                RegArgs = returnRegistryArgs();

                // check if the patch can be installed
                string strError = string.Empty;

                // checkTCDependencies runs only when checkPatchValidity passes. Both write into
                // the same strError, so the message returned is the one from whichever check
                // failed.
                if (this.checkPatchValidity(CmdLnArgs, RegArgs, ref strError) &&
                   this.checkTCDependencies(CmdLnArgs, ref strError))
                {
                    // result must have at least two elements. On success only result[0] is
                    // written, holding the /mspfile value for the caller, and result[1] keeps
                    // whatever it held.
                    result[0] = CmdLnArgs["mspfile"];
                    return true;
                }
                else
                {
                    result[0] = strError;
                    result[1] = TextVariables["MessageBoxCaption"];

                    return false;
                }
            }
            else
            {
                // check failed, missing cmd line arguments
                result[0] = returnHelpMessage();
                // No text variables exist on this path, so the fixed DefaultTitle is the caption
                // and result[0] holds the usage text. MessageBoxCaption is not set here.
                result[1] = PatchInstallerHelper.DefaultTitle;

                return false;
            }
        }

        /// <summary>
        /// Maps an msiexec exit code to the text shown to the user. An empty string means the run
        /// counts as successful, which is the case for 0, 1641, 3010 and 8192. Every listed failure
        /// code gives "The msiexec command failed with the error (N): ...". Any other code falls to
        /// the default text carrying its number; for example 1610 gives "...error (1610): Error
        /// message can be found...".
        /// </summary>
        public string GetErrorMessage(int retCode)
        {
            string msg;

            switch (retCode)
            {
                case 0:
                    // Success
                    msg = string.Empty;
                    break;

                case 1641:
                case 3010:
                    // Reboot is needed to finish install. No error.
                    msg = string.Empty;
                    break;

                // -------------------------------------------------------

                // General Windows Installer error returns
                case 13:
                    msg = "The msiexec command failed with the error (13): The data is invalid";
                    break;

                case 87:
                    msg = "The msiexec command failed with the error (87): One of the parameters is invalid";
                    break;

                case 1601:
                    msg = "The msiexec command failed with the error (1601): The Windows Installer service could not be accessed";
                    break;

                case 1602:
                    msg = "The msiexec command failed with the error (1602): User cancelled installation";
                    break;

                case 1603:
                    msg = "The msiexec command failed with the error (1603): Fatal error during installation";
                    break;

                case 1604:
                    msg = "The msiexec command failed with the error (1604): Installation suspended, incomplete";
                    break;

                case 1605:
                    msg = "The msiexec command failed with the error (1605): This action is only valid for products that are currently installed";
                    break;

                case 1606:
                    msg = "The msiexec command failed with the error (1606): The feature identifier is not registered";
                    break;

                case 1607:
                    msg = "The msiexec command failed with the error (1607): The component identifier is not registered";
                    break;

                case 1613:
                    msg = "The msiexec command failed with the error (1613): This installation package cannot be installed by the Windows Installer service. You must install a Windows service pack that contains a newer version of the Windows Installer service";
                    break;

                case 1618:
                    msg = "The msiexec command failed with the error (1618): Another installation is already in progress. Complete that installation before proceeding with this install";
                    break;

                case 1622:
                    msg = "The msiexec command failed with the error (1622): There was an error opening installation log file. Verify that the specified log file location exists and is writable.";
                    break;

                case 1623:
                    msg = "The msiexec command failed with the error (1623): This language of this installation package is not supported by your system";
                    break;

                case 1625:
                    msg = "The msiexec command failed with the error (1625): This installation is forbidden by system policy. Contact your system administrator";
                    break;

                case 1626:
                    msg = "The msiexec command failed with the error (1626): The function could not be executed";
                    break;

                case 1627:
                    msg = "The msiexec command failed with the error (1627): The function failed during execution";
                    break;

                case 1638:
                    msg = "The msiexec command failed with the error (1638): Another version of this product is already installed. Installation of this version cannot continue. To configure or remove the existing version of this product, use Add/Remove Programs in Control Panel.";
                    break;

                case 1639:
                    msg = "The msiexec command failed with the error (1639): Invalid command line argument. Consult the Windows Installer SDK for detailed command-line help";
                    break;

                case 1642:
                    msg = "The msiexec command failed with the error (1642): The installer cannot install the upgrade patch because the program being upgraded may be missing or the upgrade patch updates a different version of the program. Verify that the program to be upgraded exists on your computer and that you have the correct upgrade patch.";
                    break;

                case 1643:
                    msg = "The msiexec command failed with the error (1643): The patch package is not permitted by system policy.";
                    break;

                case 1644:
                    msg = "The msiexec command failed with the error (1644): One or more customizations are not permitted by system policy.";
                    break;

                // -------------------------------------------------------

                // KT-msi-specific error returns
                case 8192:
                    //ERROR_SUCCESS_REBOOT_INITIATED = 8192 /* 0x00002000 */
                    msg = string.Empty;
                    break;

                case 4096:
                    //ERROR_INVALID_PARAM = 4096 /* 0x00001000 */
                    msg = "The msiexec command failed with the error (4096): Improper usage/invalid parameters";
                    break;

                case 4097:
                    //ERROR_NEEDS_ADMIN = 4097 /* 0x00001001 */
                    msg = "The msiexec command failed with the error (4097): Need Administrator rights to (un)install";
                    break;

                case 4098:
                    //ERROR_NEEDS_DARWIN = 4098 /* 0x00001002 */
                    msg = "The msiexec command failed with the error (4098): Installation of Darwin components failed";
                    break;

                case 4099:
                    //ERROR_WINDOWS_INSTALLER_NOT_INSTALLED = 4099 /* 0x00001003 */
                    msg = "The msiexec command failed with the error (4099): Windows Installer is not installed properly on machine";
                    break;

                case 4100:
                    //ERROR_WINDOWS_INSTALLER_BUSY = 4100 /* 0x00001004 */
                    msg = "The msiexec command failed with the error (4100): Another instance is already running";
                    break;

                case 4101:
                    //ERROR_WINDOWS_INSTALLER_INPROGRESS = 4101 /* 0x00001005 */
                    msg = "The msiexec command failed with the error (4101): Another instance of setup is already running";
                    break;

                case 4102:
                    //ERROR_NDP_NOT_INSTALLED = 4102 /* 0x00001006 */
                    msg = "The msiexec command failed with the error (4102): Carrier product did not install Framework on the system";
                    break;

                case 4103:
                    //ERROR_NDP_ALREADY_INSTALLED = 4103 /* 0x00001007 */
                    msg = "The msiexec command failed with the error (4103): Carrier product already installed Framework on the system";
                    break;

                case 4104:
                    //ERROR_PACKAGE_ALREADY_INSTALLED = 4104 /* 0x00001008 */
                    msg = "The msiexec command failed with the error (4104): Framework (PackageType, Version) pair is already installed";
                    break;

                case 4105:
                    //ERROR_PACKAGE_DOESNOT_EXIST = 4105 /* 0x00001009 */
                    msg = "The msiexec command failed with the error (4105): Framework (PackageType, Version) pair does not exist";
                    break;

                case 4106:
                    //ERROR_CANNOT_DETERMINE_WINDOWS_DIR = 4106 /* 0x0000100A */
                    msg = "The msiexec command failed with the error (4106): Cannot get Windows directory";
                    break;

                case 4107:
                    //ERROR_CANNOT_OPEN_MSI = 4107 /* 0x0000100B */
                    msg = "The msiexec command failed with the error (4107): Cannot open MSI Database";
                    break;

                case 4108:
                    //ERROR_CANNOT_READ_MSI = 4108 /* 0x0000100C */
                    msg = "The msiexec command failed with the error (4108): Cannot read from MSI Database";
                    break;

                case 4109:
                    //ERROR_CANNOT_WRITE_REGISTRY = 4109 /* 0x0000100D */
                    msg = "The msiexec command failed with the error (4109): Cannot read/write to registry";
                    break;

                case 4110:
                    //ERROR_CANNOT_LOAD_OLEACC = 4110 /* 0x0000100E */
                    msg = "The msiexec command failed with the error (4110): Cannot load oleacc.dll";
                    break;

                case 4111:
                    //ERROR_CANNOT_GET_TEMP_DIRECTORY = 4111 /* 0x0000100F */
                    msg = "The msiexec command failed with the error (4111): Cannot get Temp directory";
                    break;

                case 4112:
                    //ERROR_INVALID_PRODUCT_NAME = 4112 /* 0x00001010 */
                    msg = "The msiexec command failed with the error (4112): In /p <Product>, more than 128 chars for <Product>";
                    break;

                case 4113:
                    //ERROR_BETA_NDP_INSTALLED = 4113 /* 0x00001011 */
                    msg = "The msiexec command failed with the error (4113): beta NDP components detected";
                    break;

                case 4114:
                    //ERROR_CANNOT_DETERMINE_SYSTEM_DIR = 4114 /* 0x00001012 */
                    msg = "The msiexec command failed with the error (4114): Cannot get System directory";
                    break;

                case 8191:
                    //ERROR_SETUP_FAILURE = 8191 /* 0x00001FFF */
                    msg = "The msiexec command failed with the error (8191): Setup Failure - unknown reason";
                    break;

                // Unlisted codes are not rejected; they get a generic text with the number, so a
                // non-empty result here always means a failed run.
                default:
                    msg = "The msiexec command failed with the error (" + retCode.ToString() + "): Error message can be found under the Microsoft msdn website";
                    break;

            }

            return msg;
        }

        /// <summary>
        /// Turns an msiexec exit code into outcome flags. A flag is only ever set to true and never
        /// cleared, so each one keeps the value the caller passed in unless a case below sets it. 0
        /// sets nothing, 1602 sets bUserCanceled and 3010 sets bRebootRequired. Every other code
        /// sets bErrorOcurred, including 1641 and 8192.
        /// </summary>
        public static void GetTerminationInfo(int msiExitCode, ref bool bRebootRequired, ref bool bErrorOcurred, ref bool bUserCanceled)
        {
            switch (msiExitCode)
            {
                case 0:
                    break;

                case 1602:
                    // user cancelled
                    bUserCanceled = true;
                    break;

                case 3010:
                    bRebootRequired = true;
                    break;

                case 1603:
                    // some error
                    bErrorOcurred = true;
                    break;

                case 4097:
                    // must run installer with administrator rights
                    bErrorOcurred = true;
                    break;

                default:
                    // some error
                    bErrorOcurred = true;
                    break;
            }
        }

        /// <summary>
        /// Collects the full paths of merge log files that report a conflict. Only thin-client
        /// installs are scanned: the web server install folder and the folder held in the ExePath
        /// value, both read from the registry. Any other product gets an empty list.
        /// </summary>
        public IEnumerable<string> CheckMergeConflicts()
        {
            var mergeConflicts = new List<string>();

            if (IsThinClient)
            {
                // A null default makes a missing key or value come back as null; the private
                // overload then skips that folder.
                var webServerInstallDir = this.readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0", "WebServerInstallPath", null);
                mergeConflicts.AddRange(CheckMergeConflicts(webServerInstallDir));

                // Media dir for EMC
                var acInstallDir = this.readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0", "ExePath", null);
                mergeConflicts.AddRange(CheckMergeConflicts(acInstallDir));
            }
            return mergeConflicts;
        }

        /// <summary>
        /// Reads each *.merge.log file directly inside dirPath, not in subfolders, and keeps those
        /// whose text contains "CONFLICT FOUND" (case-sensitive). A null dirPath gives an empty
        /// list. A folder that does not exist makes Directory.GetFiles throw
        /// DirectoryNotFoundException, which is not caught here.
        /// </summary>
        private IEnumerable<string> CheckMergeConflicts(string dirPath)
        {
            var mergeConflicts = new List<string>();

            if (dirPath != null)
            {
                var mergeLogFiles = System.IO.Directory.GetFiles(dirPath, "*.merge.log");
                foreach (var mergeLogFile in mergeLogFiles)
                {
                    // GetFiles returns paths that already begin with dirPath; when dirPath is
                    // absolute those paths are rooted and Path.Combine returns them unchanged.
                    var path = Path.Combine(dirPath, mergeLogFile);
                    // Each log is read whole into memory before the substring test.
                    var logContent = File.ReadAllText(path);
                    if (logContent.Contains("CONFLICT FOUND"))
                    {
                        mergeConflicts.Add(path);
                    }
                }
            }

            return mergeConflicts;
        }

        /// <summary>
        /// Compares the requested package (switches) with the installed state (registry); on
        /// refusal it puts a text from TextVariables into errorMessage. The OEM string is checked
        /// first, then ktversion, then the rules for the upgrade type. P needs the same service
        /// pack and a higher patch, SP needs a higher service pack plus the okayToInstall rule, and
        /// LP needs the language not yet registered. P and SP are also refused while non-base
        /// language values exist. It returns true only when errorMessage is empty.
        /// </summary>
        private bool checkPatchValidity(Dictionary<string, string> cmdlineArgs, Dictionary<string, string> registryArgs, ref string errorMessage)
        {
            bool bPatchValid = false;
            string strRegArgOEM = "";

            // first check if the OEM name is set properly at the registry
            if (registryArgs.TryGetValue("OEM", out strRegArgOEM))
            {
                // Exact string comparison. For example, "/OEM KTM 5.5" matches only when
                // returnRegistryArgs built "KTM 5.5", which needs a ProductName equal to
                // DefaultTitle and CurrentVersion "5.5".
                if (cmdlineArgs["OEM"] == strRegArgOEM)
                {
                    // OEM name is true, now check if the target ktVersion is installed
                    string cmdlineArgKTVersion = cmdlineArgs["ktversion"];

                    // Also an exact string comparison, so "5.5" and "5.50" do not match.
                    if (cmdlineArgKTVersion == registryArgs["ktversion"])
                    {
                        // ktVersion is true, now check if the target patch version is installed
                        if (cmdlineArgs["upgradetype"] == "P")
                        {
                            // upgrading a KT Patch release
                            int iTargetP = (int.Parse(cmdlineArgs["patch"]) - int.Parse(registryArgs["patch"]));
                            // Both differences are requested minus installed, and int.Parse throws
                            // FormatException on a non-numeric switch or registry value. Example:
                            // requested P5 SP2 on installed P3 SP2 gives iTargetP 2 and iTargetSP
                            // 0, which passes.
                            int iTargetSP = (int.Parse(cmdlineArgs["servicepack"]) - int.Parse(registryArgs["servicepack"]));

                            // Refused when the fix pack is not newer or targets another service
                            // pack. Example: installed SP1 P3 with requested SP1 P3 gives 0 and 0
                            // and PUpgradeSameP. Requested SP0 P7 on installed SP1 gives iTargetSP
                            // -1 and PUpgradeNewerSp.
                            if (iTargetP <= 0 || iTargetSP != 0)
                            {
                                // Patch version is wrong or it's trying to install a patch that is incompatible with the installed SP

                                if (iTargetSP > 0)
                                {
                                    // A newer requested service pack (iTargetSP > 0) picks
                                    // PUpgradeOlderSp. The chain that follows matches only
                                    // iTargetSP < 0 or iTargetSP == 0, so this text is kept.
                                    errorMessage = TextVariables["PUpgradeOlderSp"];
                                }
                                if (iTargetSP < 0)
                                {
                                    errorMessage = TextVariables["PUpgradeNewerSp"];
                                }
                                else if (iTargetP == 0 && iTargetSP == 0)
                                {
                                    errorMessage = TextVariables["PUpgradeSameP"];
                                }
                                else if (iTargetP < 0 && iTargetSP == 0)
                                {
                                    errorMessage = TextVariables["PUpgradeOlderP"];
                                }
                            }
                            else if (ExistsLanguagesInstalledForSelectedProduct())
                            {
                                // Even a valid fix pack is refused while any non-base value exists
                                // under the product's Languages key.
                                errorMessage = TextVariables["NeedToRemoveManuallyAllLPs"];
                            }
                            else
                            {
                                errorMessage = string.Empty;
                                bPatchValid = true;
                            }
                        }
                        else if (cmdlineArgs["upgradetype"] == "SP")
                        {
                            // upgrading a KT service pack release

                            int iTargetP = (int.Parse(cmdlineArgs["patch"]) - int.Parse(registryArgs["patch"]));
                            int iTargetSP = (int.Parse(cmdlineArgs["servicepack"]) - int.Parse(registryArgs["servicepack"]));

                            // The installed levels on their own feed the okayToInstall rule below.
                            int iInstalledP = Int32.Parse(registryArgs["patch"]);
                            int iInstalledSP = Int32.Parse(registryArgs["servicepack"]);

                            // A service pack may go on only when nothing beyond the base level is
                            // installed, unless the product is thin client or the installed
                            // service pack is above 2. Example: KTM at SP0 P3 has iInstalledP > 2,
                            // so the inner test is true and the install is refused; KTM at SP0 P2
                            // passes. KTT at SP0 P1 is refused, installed SP1 or SP2 is refused,
                            // and SP3 passes.
                            bool okayToInstall =
                                IsThinClient || iInstalledSP > 2 ||
                                !(
                                 iInstalledSP > 0 ||
                                 ((IsKTM || IsKSMS) && iInstalledP > 2) ||
                                 ((IsKSMSAdmin || IsKTT) && iInstalledP > 0)
                                );

                            // Tested before everything else: installs that are not KSMA, KTT or
                            // thin client, at SP0 with a patch below 2 (e.g. P1), get
                            // SpUpgradeOnUnsupportedRC1.
                            if (iInstalledSP == 0 && iInstalledP < 2 && !IsKSMSAdmin && !IsKTT && !IsThinClient)
                            {
                                errorMessage = TextVariables["SpUpgradeOnUnsupportedRC1"];
                            }
                            else if (iTargetSP <= 0)
                            {
                                // Service Pack version is wrong or it's trying to install a Fix Pack that is incompatible with the installed SP

                                if (iTargetSP == 0)
                                {
                                    errorMessage = TextVariables["SpUpgradeSameSp"];
                                }
                                else if (iTargetSP < 0)
                                {
                                    errorMessage = TextVariables["SpUpgradeOlderSp"];
                                }
                            }
                            else if (!okayToInstall)
                            {
                                // Reached only for a newer service pack on an allowed base; the
                                // okayToInstall rule is checked here, before the language pack
                                // test.
                                errorMessage = TextVariables["NeedToRemoveManuallyAllPreviousPatches"];
                            }
                            else if (ExistsLanguagesInstalledForSelectedProduct())
                            {
                                errorMessage = TextVariables["NeedToRemoveManuallyAllLPs"];
                            }
                            else
                            {
                                errorMessage = string.Empty;
                                bPatchValid = true;
                            }
                        }
                        else if (cmdlineArgs["upgradetype"] == "LP")
                        {
                            // upgrading a KT native language pack, check if it is already installed

                            // scan through non-Classic language-keynames (2013/01/02)
                            bool bLanguagePackIsInstalled = false;
                            // Each product keeps its language values in its own key and registry
                            // view. KSMS reads the 64-bit view, KSMA reads the 32-bit view of the
                            // same path, and all others read the 32-bit view of their own path.
                            // The value named by /language is read with "0" as the default, so a
                            // missing key or value counts as not installed and any other content
                            // counts as installed.
                            if (IsKSMS)
                            {
                                if (this.readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\Languages\", cmdlineArgs["language"], "0", true) != "0") bLanguagePackIsInstalled = true;
                            }
                            else if (IsKSMSAdmin)
                            {
                                if (this.readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\Languages\", cmdlineArgs["language"], "0", false) != "0") bLanguagePackIsInstalled = true;
                            }
                            else
                            {
                                // This overload reads the 32-bit view.
                                if (this.readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0\Languages\", cmdlineArgs["language"], "0") != "0") bLanguagePackIsInstalled = true;
                            }
                            
                            if (bLanguagePackIsInstalled)
                            {
                                // native language-keyname found
                                errorMessage = TextVariables["LPAlreadyInstalled"];
                            }
                            else
                            {
                                // language is not installed yet
                                errorMessage = string.Empty;
                                bPatchValid = true;
                            }
                        }
                        else
                        {
                            errorMessage = TextVariables["WrongUpgradeType"];
                        }
                    }
                    else
                    {
                        errorMessage = TextVariables["ProductVersionNotInstalled"];
                    }
                }
                else
                {
                    errorMessage = TextVariables["ProductNotInstalled"];
                }
            }
            else
            {
                errorMessage = TextVariables["ProductNotInstalled"];
            }

            return bPatchValid;
        }

        /// <summary>
        /// For thin-client packages, checks that the main product beneath the thin client server is
        /// at least at the levels named by /servicepack and /rqktmpatch. Every other product passes
        /// with an empty message. On failure it names the required product using a second set of
        /// text variables built from the main product's registry values.
        /// </summary>
        private bool checkTCDependencies(Dictionary<string, string> cmdlineArgs, ref string errorMessage)
        {
            errorMessage = string.Empty;
            bool continueInstall = true;

            if (IsThinClient)
            {
                // get Thin Client required TC version
                IsThinClient = false;   // temporarily leave Thinclient mode, for register readout
                // With IsThinClient false, returnRegistryArgs takes its last branch and reads the
                // main product keys, unless IsKSMS, IsKSMSAdmin or IsKTT is also set.
                Dictionary<string, string> reg = returnRegistryArgs();
                // int.Parse throws when the argument is not a number. Thin-client runs must pass
                // /rqktmpatch. A language pack has no /servicepack, which counts as 0.
                int cmdKTMSP = int.Parse(cmdlineArgs.ContainsKey("servicepack") ? cmdlineArgs["servicepack"] : "0");
                int cmdKTMP = int.Parse(cmdlineArgs["rqktmpatch"]);
                // Each required level must not exceed the installed one, and the two are compared
                // separately. Example: /servicepack 2 /rqktmpatch 3 against installed SP2 P1 gives
                // okSP true and okP false, so the install is refused. Installed SP3 P0 is refused
                // for the same requirement.
                bool okSP = cmdKTMSP <= int.Parse(reg["servicepack"]);
                bool okP = cmdKTMP <= int.Parse(reg["patch"]);

                if (!okSP || !okP)
                {
                    // setTextVariables reads "upgradetype" from the dictionary it is given, so it
                    // is copied in. The registry dictionary supplies OEM, ktversion, patch and
                    // servicepack. IsThinClient is still false, so the product name follows the
                    // main product's OEM.
                    reg.Add("upgradetype", cmdlineArgs["upgradetype"]);
                    Dictionary<string, string> textvars = setTextVariables(reg);

                    // Example: a requirement of SP2 P3 gives "<ProductName> Service Pack 2 Fix
                    // Pack 3". A zero part is left out, so SP0 P3 gives "<ProductName> Fix Pack
                    // 3".
                    var installRequirement = new System.Text.StringBuilder(textvars["ProductName"]);
                    if (cmdKTMSP != 0)
                    {
                        installRequirement.AppendFormat(" Service Pack {0}", cmdKTMSP);
                    }
                    if (cmdKTMP != 0)
                    {
                        installRequirement.AppendFormat(" Fix Pack {0}", cmdKTMP);
                    }

                    errorMessage = "The required product " + installRequirement.ToString() + " is not installed.";
                    continueInstall = false;
                }

                IsThinClient = true;   // reactivate thin client mode
            }

            return continueInstall;
        }

        /// <summary>
        /// Joins all arguments with spaces and splits the result again at every '/', so a switch
        /// and its value may arrive as one argument or two. Each piece is split at its first space
        /// into a name and a value, both trimmed. Example: {"/mspfile","a.msp","/n"} becomes
        /// "/mspfile a.msp /n ", giving mspfile=a.msp and n=1. Text before the first '/' also
        /// becomes an entry, and a repeated switch makes Dictionary.Add throw ArgumentException.
        /// </summary>
        private Dictionary<string, string> returnCommandLineArgs(string[] args)
        {
            Dictionary<string, string> cmdLnArgs = new Dictionary<string, string>();

            char[] sep1 = { '/' };
            char[] sep2 = { ' ' };

            string articles = string.Empty;

            // construct one complete string out of all the args
            foreach (string item in args)
            {
                // The space after every argument keeps a name apart from its value after the '/'
                // split, whether they came as one argument such as "/patch 5" or as two.
                articles += item + " ";
            }

            // now split it up at the "/" into single args
            var splitedArticlesArray = articles.Split(sep1, StringSplitOptions.RemoveEmptyEntries);

            // ... and split again each string at the " " and fill the dictionary
            foreach (var item in splitedArticlesArray)
            {
                // A count of 2 keeps spaces inside the value, so "productname My Product" gives
                // the value "My Product".
                var value = item.Split(sep2, 2);
                if (value[1].Trim() == string.Empty)
                {
                    // empty value, valid for -log  /n /IACCEPTFRAMEWORKLICENSETERMS  and all other flags that need no value
                    cmdLnArgs.Add(value[0].Trim(), "1");
                }
                else
                {
                    // normal args with values, /textparam=value
                    cmdLnArgs.Add(value[0].Trim(), value[1].Trim());
                }
            }

            return cmdLnArgs;
        }

        /// <summary>
        /// Requires mspfile, productname, ktversion, OEM and upgradetype. It then needs language
        /// for upgradetype LP, or both patch and servicepack for any other type. Names are compared
        /// case-sensitively, so /oem does not satisfy OEM. Values are not checked here, so a
        /// non-numeric patch only fails later in int.Parse.
        /// </summary>
        private bool checkCommandLineArgs(Dictionary<string, string> cmdlineArgs)
        {
            if (cmdlineArgs.Keys.Contains("mspfile") &&
                cmdlineArgs.Keys.Contains("productname") &&
                cmdlineArgs.Keys.Contains("ktversion") &&
                cmdlineArgs.Keys.Contains("OEM") &&
                cmdlineArgs.Keys.Contains("upgradetype"))
            {
                if (cmdlineArgs["upgradetype"] == "LP")
                {
                    // upgrade of language pack, also check if language is set
                    if (cmdlineArgs.Keys.Contains("language"))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    // normal upgrade, check for patch
                    if (cmdlineArgs.Keys.Contains("patch") && cmdlineArgs.Keys.Contains("servicepack"))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Reads the installed version, patch and service pack from the key and registry view of
        /// the current product flag, with defaults "0.0", "0" and "0". It then builds an OEM string
        /// in the same form as the /OEM switch so that checkPatchValidity can compare the two
        /// directly. Only the KSMS branch reads the 64-bit view.
        /// </summary>
        private Dictionary<string, string> returnRegistryArgs()
        {
            Dictionary<string, string> regValues = new Dictionary<string, string>();

            if (IsThinClient)
            {
                // The thin-client levels are separate values stored beside the main product's own.
                regValues.Add("ktversion", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation", "WebServerVersion", "0.0"));
                regValues.Add("patch", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0", "WebServerPatch", "0"));
                regValues.Add("servicepack", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0", "WebServerServicePack", "0"));
            }
            else
            {
                if (IsKSMS)
                {
                    // KSMS keys
                    regValues.Add("ktversion", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", "CurrentVersion", "0.0", true));
                    regValues.Add("patch", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5", "Patch", "0", true));
                    regValues.Add("servicepack", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5", "ServicePack", "0", true));
                }
                else if (IsKSMSAdmin)
                {
                    // KSMA keys
                    regValues.Add("ktversion", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", "CurrentVersion", "0.0", false));
                    regValues.Add("patch", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5", "Patch", "0", false));
                    regValues.Add("servicepack", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5", "ServicePack", "0", false));
                }
                else if (IsKTT)
                {
                    // KTT keys
                    regValues.Add("ktversion", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation Toolkit", "CurrentVersion", "0.0"));
                    regValues.Add("patch", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation Toolkit\4.0", "Patch", "0"));
                    regValues.Add("servicepack", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation Toolkit\4.0", "ServicePack", "0"));
                }
                else
                {
                    // KT and other keys
                    regValues.Add("ktversion", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation", "CurrentVersion", "0.0"));
                    regValues.Add("patch", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0", "Patch", "0"));
                    regValues.Add("servicepack", readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0", "ServicePack", "0"));
                }
            }

            // get full OEM name
            string strFullOEM = readRegistryKeyName("HKLM", @"SOFTWARE\Galtarix\Transformation", "ProductName", "None");
            // The ProductName value from the main product key ("None" when absent) decides the OEM
            // string for thin client and for products with no flag of their own.
            regValues.Add("FullOEMName", strFullOEM);

            if (IsThinClient)
            {
                // Thin-client OEM strings carry no version. A ProductName that matches neither
                // test leaves no OEM entry, and checkPatchValidity then reports the product as not
                // installed.
                if (strFullOEM.Equals(PatchInstallerHelper.DefaultTitle))
                {
                    // plain KTM (or Batch Processing)
                    regValues.Add("OEM", "KTM Thin Client Server");
                }
                else if (strFullOEM.Contains("BririRia"))
                {
                    // Inbound Center has it's own TC supporter
                    regValues.Add("OEM", "BririRia4 Inbound Center Thin Client Server");
                }
            }
            else
            {
                // Example: IsKSMS with CurrentVersion "5.5" yields "KSMS 5.5", which must equal
                // the /OEM switch exactly.
                if (IsKSMS)
                {
                    regValues.Add("OEM", "KSMS " + regValues["ktversion"]);
                }
                else if (IsKSMSAdmin)
                {
                    regValues.Add("OEM", "KSMA " + regValues["ktversion"]);
                }
                else if (IsKTT)
                {
                    regValues.Add("OEM", "KTT " + regValues["ktversion"]);
                }
                else if (strFullOEM == PatchInstallerHelper.DefaultTitle)
                {
                    // plain KTM (or Batch Processing)
                    regValues.Add("OEM", "KTM " + regValues["ktversion"]);
                }
                else if (strFullOEM.Contains("BririRia"))
                {
                    // BririRia SLX/ACS
                    regValues.Add("OEM", "SER BririRia4 Inbound Center SLX " + regValues["ktversion"]);
                }
                else
                {
                    // "None" matches a /OEM switch only if that switch is itself "None".
                    regValues.Add("OEM", "None");
                }
            }



            return regValues;
        }

        /// <summary>
        /// Shorthand that always reads the 32-bit registry view.
        /// </summary>
        private string readRegistryKeyName(string hk_key, string hk_path, string hk_keyname, string hk_default)
        {
            return this.readRegistryKeyName(hk_key, hk_path, hk_keyname, hk_default, false);
        }
        /// <summary>
        /// Returns hk_default when GetRegistryKey gives null or the value is missing. Otherwise it
        /// returns the value converted with ToString, so a DWORD 3 becomes "3". With a null
        /// default, null marks any of these cases.
        /// </summary>
        private string readRegistryKeyName(string hk_key, string hk_path, string hk_keyname, string hk_default, bool sixtyFourBit)
        {
            Microsoft.Win32.RegistryKey rk = this.GetRegistryKey(hk_key, hk_path, sixtyFourBit);
            object value = (rk == null) ? null : rk.GetValue(hk_keyname, hk_default);

            return (value == null) ? hk_default : value.ToString();
        }

        /// <summary>
        /// Only "HKLM" and "HKCU" are recognised; any other root gives null. x64 selects
        /// KEY_WOW64_64KEY and false selects KEY_WOW64_32KEY, so one path can give different data
        /// depending on the flag.
        /// </summary>
        private Microsoft.Win32.RegistryKey GetRegistryKey(string hk_key, string hk_path, bool x64)
        {
            var rootKey = (hk_key == "HKLM") ? Registry.LocalMachine :
                        (hk_key == "HKCU") ? Registry.CurrentUser : null;
            if (rootKey == null)
            {
                return null;
            }

            return x64 ?
                registry._openSubKey(rootKey, hk_path, false, registry.RegWow64Options.KEY_WOW64_64KEY) :
                registry._openSubKey(rootKey, hk_path, false, registry.RegWow64Options.KEY_WOW64_32KEY);
        }

        /// <summary>
        /// Lists the value names, not the subkeys, of one key. When GetRegistryKey gives null, the
        /// result is an empty list rather than null.
        /// </summary>
        private List<string> GetAllKeyNamesWithinKeyKey(string hk_key, string hk_path, bool x64)
        {
            var rk = GetRegistryKey(hk_key, hk_path, x64);


            return (rk != null) ? rk.GetValueNames().ToList() : new List<string>();
        }

        /// <summary>
        /// Tells whether any value under the product's Languages key lies outside
        /// KT_NATIVE_LANGUAGE_KEYNAMES; P and SP installs are refused when it does. KTT and thin
        /// client always get false. Example: values en, de and fr give true because of fr, while en
        /// and en-US alone give false.
        /// </summary>
        private bool ExistsLanguagesInstalledForSelectedProduct()
        {
            if (IsKTT || IsThinClient)
            {
                return false;
            }

            List<string> allKeyes;

            if (IsKSMS || IsKSMSAdmin)
            {
                // KSMS uses the 64-bit view and KSMA the 32-bit view, matching returnRegistryArgs.
                bool x64 = IsKSMS;
                allKeyes = GetAllKeyNamesWithinKeyKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\Languages\", x64);
            }
            else
            {
                allKeyes = GetAllKeyNamesWithinKeyKey("HKLM", @"SOFTWARE\Galtarix\Transformation\4.0\Languages\", false);
            }

            foreach (string keyname in allKeyes)
            {
                bool isNativeLanguage = KT_NATIVE_LANGUAGE_KEYNAMES.Contains(keyname);
                if (!isNativeLanguage)
                {
                    // it is a keyname of a give native language keyname => there is at least one native languagepack installed for EN, DE, GB, US
                    return true;
                }
            }

            // else
            return false;
        }

        /// <summary>
        /// Builds every user-facing string from a dictionary shaped like the switches. The product
        /// name comes from the flags and the OEM text, and the version text from the upgrade type;
        /// the messages are composed from these. Later entries index earlier ones, so one branch
        /// must set ProductName and ProductTarget and another must set VersionAndComplement;
        /// otherwise building ProductNameV throws KeyNotFoundException. checkTCDependencies also
        /// calls this with registry values while IsThinClient is false.
        /// </summary>
        private Dictionary<string, string> setTextVariables(Dictionary<string, string> cmdlineArgs)
        {
            // new dictionary for text variables
            Dictionary<string, string> textVariables = new Dictionary<string, string>();

            // set OEM string and product name
            if (IsThinClient)
            {
                // A thin-client OEM containing this marker gets the alternate name; every other
                // thin-client OEM gets the default name.
                if (cmdlineArgs["OEM"].Contains("BririRia"))
                {
                    textVariables.Add("ProductName", "BririRia4 Inbound Center - Thin Client Server");
                }
                else
                {
                    textVariables.Add("ProductName", "Galtarix Transformation Modules - Thin Client Server");
                }

                // With ktversion "5.5" this gives "<ProductName> 5.5", which the not-installed
                // messages use.
                textVariables.Add("ProductTarget", textVariables["ProductName"] + " " + cmdlineArgs["ktversion"]);
            }
            else if (IsKSMS)
            {
                textVariables.Add("ProductName", "Galtarix Search and Matching Server");
                textVariables.Add("ProductTarget", textVariables["ProductName"] + " " + cmdlineArgs["ktversion"]);
            }
            else if (IsKSMSAdmin)
            {
                textVariables.Add("ProductName", "Galtarix Search and Matching Server Administration");
                textVariables.Add("ProductTarget", textVariables["ProductName"] + " " + cmdlineArgs["ktversion"]);
            }
            else if (cmdlineArgs["OEM"].Contains("KTM"))
            {
                // These substring tests run in order, so an OEM containing "KTM" takes this name
                // even if it also contains a later marker.
                textVariables.Add("ProductName", PatchInstallerHelper.DefaultTitle);
                textVariables.Add("ProductTarget", textVariables["ProductName"] + " " + cmdlineArgs["ktversion"]);
            }
            else if (cmdlineArgs["OEM"].Contains("BririRia"))
            {
                textVariables.Add("ProductName", "SER BririRia4 Inbound Center SLX");
                textVariables.Add("ProductTarget", textVariables["ProductName"] + " " + cmdlineArgs["ktversion"]);
            }
            else if (cmdlineArgs["OEM"].Contains(PatchInstallerHelper.KTT_OEM))
            {
                textVariables.Add("ProductName", "Galtarix Transformation Toolkit");
                textVariables.Add("ProductTarget", textVariables["ProductName"] + " " + cmdlineArgs["ktversion"]);
            }

            // set upgradetype and version strings
            if ((cmdlineArgs["upgradetype"] == "P") && (cmdlineArgs["servicepack"] == "0"))
            {
                // Product upgrade type P is installed only, prerequisite is a KT release version with PatchX installed
                textVariables.Add("UpgradeTypeAbbr", "P" + cmdlineArgs["patch"]);
                textVariables.Add("VersionAndComplement", cmdlineArgs["ktversion"] + "." + cmdlineArgs["servicepack"] + "." + cmdlineArgs["patch"]);
            }
            else if ((cmdlineArgs["upgradetype"] == "P") && (cmdlineArgs["servicepack"] != "0"))
            {
                // Product upgrade type P is installed, prerequisite is a KT release version SPX PatcHY installed
                textVariables.Add("UpgradeTypeAbbr", "SP" + cmdlineArgs["servicepack"] + " P" + cmdlineArgs["patch"]);
                textVariables.Add("VersionAndComplement", cmdlineArgs["ktversion"] + "." + cmdlineArgs["servicepack"] + "." + cmdlineArgs["patch"]);
                textVariables.Add("PUpgradeOlderSp", "The fix pack can only be installed on top of Service Pack " + cmdlineArgs["servicepack"] + ".");
            }
            else if (cmdlineArgs["upgradetype"] == "SP")
            {
                // Product upgrade type SP is installed
                textVariables.Add("UpgradeTypeAbbr", "SP" + cmdlineArgs["servicepack"]);
                textVariables.Add("PUpgradeOlderSp", "The fix pack can only be installed on top of Service Pack " + cmdlineArgs["servicepack"] + ".");
                // Example: servicepack 2 gives "SP2" and "5.5.2"; a service pack version has no
                // patch part.
                textVariables.Add("VersionAndComplement", cmdlineArgs["ktversion"] + "." + cmdlineArgs["servicepack"]);
            }
            else if (cmdlineArgs["upgradetype"] == "LP")
            {
                // Product upgrade type LP is installed
                textVariables.Add("UpgradeTypeAbbr", "LP");
                textVariables.Add("LPAlreadyInstalled", "The language pack is already installed");
                // Example: language fr with ktversion 5.5 gives "5.5 French Language Pack"; a code
                // missing from dictLanguages throws KeyNotFoundException.
                textVariables.Add("VersionAndComplement", cmdlineArgs["ktversion"] + " " + dictLanguages[cmdlineArgs["language"]] + " Language Pack");
            }

            // ProductNameV is the product name plus the version text; it also serves as the
            // caption that initPatchInstaller copies into MessageBoxCaption.
            textVariables.Add("ProductNameV", textVariables["ProductName"] + " " + textVariables["VersionAndComplement"]);
            textVariables.Add("MessageBoxCaption", textVariables["ProductNameV"]);

            // set error msgs
            textVariables.Add("ProductNotInstalled", "The target product " + textVariables["ProductTarget"] + " is not installed.");
            textVariables.Add("ProductVersionNotInstalled", "The target product version " + textVariables["ProductTarget"] + " is not installed.");
            textVariables.Add("WrongUpgradeType", "Incorrect upgrade type.");
            textVariables.Add("SpUpgradeOlderSp", "A newer service pack version is already installed.");
            textVariables.Add("SpUpgradeSameSp", "This service pack is already installed.");
            textVariables.Add("SpUpgradeOnUnsupportedRC1", "This service pack is only available for " + textVariables["ProductName"] + " 5.5.0.R2.\nPlease upgrade to that version before installing this service pack");
            textVariables.Add("PUpgradeOlderP", "A newer version of the fix pack is already installed.");
            textVariables.Add("PUpgradeSameP", "This fix pack is already installed.");
            textVariables.Add("PUpgradeNewerSp", "Fix pack cannot be installed on top of a newer Service Pack version.");

            // general text variables
            var spPatch = (cmdlineArgs["upgradetype"] == "SP");

            // Service pack installs of KTM or KTT also ask about prerequisites; the '\n' breaks
            // split the question over lines.
            if ((IsKTM || IsKTT) && spPatch)
            {
                textVariables.Add("ReallyInstall", "Do you really want to install \n" + textVariables["ProductNameV"] + "\nand any required prerequisites?");
            }
            else
            {
                textVariables.Add("ReallyInstall", "Do you really want to install \n" + textVariables["ProductNameV"] + "?");
            }

            // Progress texts available to callers through getTextVariable.
            textVariables.Add("SetupStarted", "The " + textVariables["ProductNameV"] + " has started.");
            textVariables.Add("SetupCanceled", "The " + textVariables["ProductNameV"] + " has been canceled.");
            textVariables.Add("SetupFinished", "The " + textVariables["ProductNameV"] + " has been successfully installed.");

            textVariables.Add("NeedToRemoveManuallyAllPreviousPatches", "The " + textVariables["ProductNameV"] + " cannot be installed.\nAll previously installed Fix Packs and Service Packs must be removed before this Service Pack can be installed.");
            textVariables.Add("NeedToRemoveManuallyAllLPs", "The " + textVariables["ProductNameV"] + " cannot be installed.\nAll the Language Packs must be removed before a Fix Pack or Service Pack can be installed.\nLanguage Packs can then be reinstalled afterwards.");

            return textVariables;
        }

        /// <summary>
        /// initPatchInstaller returns this in result[0] when a required switch is missing.
        /// </summary>
        private string returnHelpMessage()
        {
            return "The name of the Windows Patch file (.msp) is not initialized.\n\n" +
                "Syntax:\n " +
                "PatchIntaller.exe [/log <filename>] /mspfile <filename> /productname <name-not used currently> /patch <version> /servicepack <version> /ktversion <version> /OEM <name> /upgradetype <type> /language <lang> \n" +
                "  - /log <filename>: log file. (optional)" +
                "  - /mspfile <filename>: File name of the applied upgrade.\n" +
                "  - /productname <name>: Name of the product as it will be used in the title of message boxes. (not used currently)\n" +
                "  - /patch <version>: Version number of the fix pack: (Ex: 5)\n" +
                "  - /servicepack <version>: Version number of the service pack: (Ex: 2)\n" +
                "  - /ktversion <version>: Required target version of the product. (Ex: 5.0)\n" +
                "  - /OEM <name>: Indicates for which OEM version the upgrade is configured. String must start with these possible values: \"Thin Client Server\", \"KSMS\", \"KSMSAdmin\", \"SER BririRia\", \"KTM\", \"KTT\" (value must be the same as in .sed file) \n" +
                "  - /upgradetype <type>: Indicates the upgrade type. \"P\" is for a fix pack ,\"SP\" for a service pack and \"LP\" for a language pack.\n" +
                "  - /language <lang>: Language required when installing a language pack. Possibilities: cs,es,fr,it,ja,pl,pt-BR,ru,sv-SE,zh-CN";
        }

        /// <summary>
        /// Returns null, not an empty string, for an unknown name, because TryGetValue overwrites
        /// the initial value with null. TextVariables is null until initPatchInstaller passes the
        /// switch check, so an earlier call throws NullReferenceException.
        /// </summary>
        public string getTextVariable(string variablename)
        {
            string variableContent = string.Empty;

            TextVariables.TryGetValue(variablename, out variableContent);
            return variableContent;
        }

        /// <summary>
        /// The same lookup for switches: an absent switch gives null, and a flag given without a
        /// value gives "1".
        /// </summary>
        public string getCmdLineArgs(string argsname)
        {
            string argsContent = string.Empty;

            CmdLnArgs.TryGetValue(argsname, out argsContent);
            return argsContent;
        }
    }
}
