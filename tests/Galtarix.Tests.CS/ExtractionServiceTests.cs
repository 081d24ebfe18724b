/*
 * Starts extraction service 4 under mono-service on a free loopback port, calls it over HTTP
 * Remoting until it answers, and checks that it reports an idle time of 0 and no FR error. The
 * finally block kills the process and removes the lock file and the Port4 value whatever the
 * outcome.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Http;
using System.Threading;
using Galtarix.Server.Extraction;
using Microsoft.Win32;
using Xunit;

/// <summary>
/// Extraction service 4, started under mono-service as start.sh starts it, called over its Remoting URL.
/// </summary>
public class ExtractionServiceTests
{
    const string ServerKey = @"SOFTWARE\Galtarix\Transformation\4.0\Server";

    [Fact]
    public void StartedServiceServesTheExtractionServerAtItsUrl()
    {
        // Port 0 makes the system pick a free port; the listener is stopped at once so that only
        // its number is kept for the service.
        var listener = new TcpListener(IPAddress.Loopback, 0);
        listener.Start();
        int port = ((IPEndPoint)listener.LocalEndpoint).Port;
        listener.Stop();
        using (var key = Registry.LocalMachine.CreateSubKey(ServerKey))
            key.SetValue("Port4", port.ToString());
        string bin = Path.GetDirectoryName(typeof(ExtractionServiceTests).Assembly.Location);
        string lockFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".lock");
        var service = Process.Start(new ProcessStartInfo("mono-service",
            "--no-daemon -l:\"" + lockFile + "\" \"" + Path.Combine(bin, "Galtarix.Server.ExtractionService4.exe") + "\"") { UseShellExecute = false });
        try
        {
            ChannelServices.RegisterChannel(new HttpClientChannel(), false);
            var server = (clsExtractionServer)Activator.GetObject(typeof(clsExtractionServer),
                "http://localhost:" + port + "/ExtractionServer4/ExtractionServer4.rem");
            int idle = -1;
            // The exception filter swallows failed calls only while i < 150: 150 retries 200 ms
            // apart give the service about 30 s to start, and the next failure propagates.
            for (int i = 0; idle < 0; i++)
            {
                try { idle = server.IdleTime(); }
                catch (Exception) when (i < 150) { Thread.Sleep(200); }
            }
            Assert.Equal(0, idle);
            Assert.False(server.IsFRError());
        }
        finally
        {
            service.Kill();
            service.WaitForExit();
            File.Delete(lockFile);
            using (var key = Registry.LocalMachine.CreateSubKey(ServerKey))
                key.DeleteValue("Port4");
        }
    }
}
