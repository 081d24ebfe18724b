/*
 * Runs as a Windows service that publishes the extraction server type over .NET Remoting. Main
 * hands one instance to ServiceBase.Run. OnStart reads the listening port from the local machine
 * registry and subscribes empty handlers to the server type's static events. It then opens an HTTP
 * channel on that port and registers the server as a singleton, and sets up culture last with any
 * error ignored. OnStop asks the server type to unload everything.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Configuration.Install;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Http;
using System.ServiceProcess;
using Galtarix.Server.Extraction;


using System.Reflection;
[assembly: AssemblyTitle("ExtractionService4")]
[assembly: AssemblyDescription("")]
[assembly: AssemblyCompany("")]
[assembly: AssemblyProduct("ExtractionService4")]
[assembly: AssemblyCopyright("Copyright © 2012 Galtarix.")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCulture("")]
[assembly: AssemblyVersion("4.5.2593.0")]
[assembly: AssemblyFileVersion("4.5.2593.0")]
namespace Galtarix.Server.ExtractionService4
{
    public class ExtractionService4 : ServiceBase
    {
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Port kept as text from GetServicePort until OnStart converts it; it is null until
        /// GetServicePort runs.
        /// </summary>
        private string m_ServicePort;

        public ExtractionService4()
        {
            //This call is required by the Component Designer.
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            // If disposing equals true, dispose all managed
            // and unmanaged resources.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }

            // Call base class's Dispose method to perform cleanup
            base.Dispose(disposing);
        }

        [MTAThread()]
        public static void Main()
        {
            ServiceBase[] ServicesToRun;
            ServicesToRun = new ServiceBase[] { new ExtractionService4() };
            // Blocks until the service control manager stops the service.
            ServiceBase.Run(ServicesToRun);
        }


        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.ServiceName = "ExtractionService4";
        }

        protected override void OnStart(string[] args)
        {
            // Must come first, because the channel constructor below converts m_ServicePort, which
            // is still null before this call.
            GetServicePort();
            // These subscriptions attach to static events on the server type, and nothing in
            // OnStop removes them.
            clsExtractionServer.LoadingProject += new clsExtractionServer.LoadingProjectEventHandler(OnLoadingProject);
            clsExtractionServer.SeparatingStarted += new clsExtractionServer.SeparatingStartedEventHandler(OnSeparatingStarted);
            clsExtractionServer.SeparatingFinished += new clsExtractionServer.SeparatingFinishedEventHandler(OnSeparatingFinished);
            clsExtractionServer.ProcessingStarted += new clsExtractionServer.ProcessingStartedEventHandler(OnProcessingStarted);
            clsExtractionServer.ProcessingFinished += new clsExtractionServer.ProcessingFinishedEventHandler(OnProcessingFinished);

            // Conversions.ToInteger turns the registry text into the port, e.g. "9214" becomes
            // 9214; text that is not a number throws and OnStart fails.
            HttpChannel oHttpChannel = new HttpChannel(Conversions.ToInteger(m_ServicePort));
            ChannelServices.RegisterChannel(oHttpChannel, false);

            RemotingConfiguration.ApplicationName = "ExtractionServer4";
            // In Singleton mode one server object serves every client that requests
            // ExtractionServer4.rem on the registered channel.
            RemotingConfiguration.RegisterWellKnownServiceType(typeof(clsExtractionServer), "ExtractionServer4.rem", WellKnownObjectMode.Singleton);

            // Errors from culture setup are swallowed so the service still starts with whatever
            // culture the process already had.
            try
            {
                // Setup the culture for this service.
                Galtarix.Shared.Culture.InitializeCultureForService(@"SOFTWARE\Galtarix\Transformation\4.0");
            }
            catch (Exception)
            {
            }
        }

        protected override void OnStop()
        {
            // Tears down server state through the type's static UnloadAll; the HTTP channel
            // registered in OnStart is not unregistered here.
            clsExtractionServer.UnloadAll();
        }

        /// <summary>
        /// Empty handler for a server event subscribed in OnStart, like the four handlers below it.
        /// </summary>
        public void OnSeparatingStarted()
        {
        }

        public void OnSeparatingFinished()
        {
        }

        public void OnLoadingProject()
        {
        }

        public void OnProcessingStarted()
        {
        }

        public void OnProcessingFinished()
        {
        }

        /// <summary>
        /// Reads Port4 from the Server subkey and falls back to 9214 when the subkey is missing or
        /// the value is absent or empty; the "" default passed to GetValue makes an absent value
        /// compare equal to "" below.
        /// </summary>
        private void GetServicePort()
        {
            Microsoft.Win32.RegistryKey LocalMachineKey;
            Microsoft.Win32.RegistryKey oKey;

            LocalMachineKey = Microsoft.Win32.Registry.LocalMachine;
            oKey = LocalMachineKey.OpenSubKey(@"SOFTWARE\Galtarix\Transformation\4.0\Server");
            if (oKey == null)
            {
                m_ServicePort = "9214";
            }
            else
            {
                string refServicePort;
                refServicePort = Conversions.ToString(oKey.GetValue("Port4", ""));
                if (Operators.CompareString(refServicePort, "", false) == 0)
                {
                    m_ServicePort = "9214";
                }
                else
                {
                    m_ServicePort = refServicePort;
                }
                // Closed only on this branch, the one where the key was actually opened.
                oKey.Close();
            }
        }

    }
}
