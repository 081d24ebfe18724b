// Stand-in for the capture host's batch API (ACDB): a batch is one plain XML file of the stand-in, <Batch Name BatchClassName>
// holding the <Setup> of its batch class; the login checks the users of the capture installation's Users.xml.
using System;
using System.IO;
using System.Xml;
using DBLiteOpt;
using Microsoft.Win32;

namespace ACDB
{
    public partial class Batch
    {
        private readonly XmlDocument document = new XmlDocument();
        private readonly string fileName;

        /// <summary>Opens the batch file; a new file gets an empty batch of that batch class.</summary>
        public Batch(string fileName, string batchClassName = "")
        {
            this.fileName = fileName;
            if (File.Exists(fileName))
                document.Load(fileName);
            else
            {
                var root = (XmlElement)document.AppendChild(document.CreateElement("Batch"));
                root.SetAttribute("BatchClassName", batchClassName);
            }
        }

        public string BatchClassName => document.DocumentElement.GetAttribute("BatchClassName");

        /// <summary>The setup of the batch (batch, folder and document classes, recognition profiles); created empty if missing.</summary>
        public ACDataElement ExtractSetupACDataElement(int flags)
        {
            var root = new ACDataElement(document.DocumentElement);
            return root.FindChildElementByName("Setup") ?? root.CreateChildElement("Setup");
        }

        public void Save() { document.Save(fileName); }
    }

    public partial class Login2
    {
        private const string CaptureKey = @"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0";

        public string UserName { get; private set; }

        /// <summary>Checks the user and password against the Users.xml (&lt;Users&gt;&lt;User Name Password/&gt;) under the server path.</summary>
        public void Login(string userName, string password)
        {
            var users = new XmlDocument();
            using (var key = Registry.LocalMachine.OpenSubKey(CaptureKey))
                users.Load(Path.Combine((string)key.GetValue("ServerPath"), "Users.xml"));
            foreach (XmlElement user in users.DocumentElement.GetElementsByTagName("User"))
                if (string.Equals(user.GetAttribute("Name"), userName, StringComparison.OrdinalIgnoreCase) && user.GetAttribute("Password") == (password ?? ""))
                {
                    UserName = user.GetAttribute("Name");
                    return;
                }
            throw new UnauthorizedAccessException("Invalid user name or password.");
        }

        public void Logout() { UserName = null; }
    }
}
