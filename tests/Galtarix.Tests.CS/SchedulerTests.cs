/*
 * Hosts a SchedulerImpl in process behind a WCF net.tcp endpoint on a free port and drives it
 * through a client channel. The constructor first sets the registry values that the tests rely on:
 * an extraction process path that names an empty temporary file, and one usable core. Dispose
 * aborts the client, closes the host and then the scheduler, and removes those values and the
 * file. The tests cover the session limit, a task that fails because no extraction process starts,
 * and tasks that reach ExtractionProcess.exe and fail at its licence activation.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using Galtarix.Cascade.XDoc;
using Galtarix.Server.Scheduler;
using Galtarix.Server.Scheduler.Interface;
using Microsoft.Win32;
using Xunit;

/// <summary>
/// The scheduler served over WCF on a localhost TCP port, as the "Server Scheduler" service serves it.
/// </summary>
public class SchedulerTests : IDisposable
{
    const string ServerKey = @"SOFTWARE\Galtarix\Transformation\4.0\Server";
    /// <summary>
    /// GetTempFileName creates an empty file, so the path exists but cannot be started as a
    /// program.
    /// </summary>
    readonly string m_NotAProgram = Path.GetTempFileName();
    readonly SchedulerImpl m_Scheduler;
    readonly ServiceHost m_Host;
    readonly IScheduler m_Client;

    public SchedulerTests()
    {
        using (var key = Registry.LocalMachine.CreateSubKey(ServerKey))
        {
            key.SetValue("ExtractionProcessFilePath", m_NotAProgram);
            key.SetValue("MaxUsedCores", "1");
        }
        var listener = new TcpListener(IPAddress.Any, 0);
        listener.Start();
        string uri = "net.tcp://localhost:" + ((IPEndPoint)listener.LocalEndpoint).Port + "/ServerScheduler";
        listener.Stop();
        m_Scheduler = new SchedulerImpl();
        // Passing the instance lets the third test call SetExtractionProcessPath on the same
        // object that the endpoint serves.
        m_Host = new ServiceHost(m_Scheduler);
        m_Host.AddServiceEndpoint(typeof(IScheduler), new NetTcpBinding(), uri);
        m_Host.Open();
        m_Client = new ChannelFactory<IScheduler>(new NetTcpBinding(), uri).CreateChannel();
    }

    public void Dispose()
    {
        ((IClientChannel)m_Client).Abort();
        m_Host.Close();
        m_Scheduler.Close();
        using (var key = Registry.LocalMachine.CreateSubKey(ServerKey))
        {
            key.DeleteValue("ExtractionProcessFilePath");
            key.DeleteValue("MaxUsedCores");
        }
        File.Delete(m_NotAProgram);
    }

    [Fact]
    public void SessionsAreLimitedToTheUsableCoresAndEndWithCancelAndClose()
    {
        // With MaxUsedCores at 1, a second session is refused while the first one is open.
        int session = m_Client.CreateSession("Invoices", 1, 1);
        var refused = Assert.ThrowsAny<FaultException>(() => m_Client.CreateSession("Invoices", 1, 2));
        Assert.Contains("every usable core has a session", refused.Message);

        m_Client.CancelSession(session);
        // After the cancel, waiting returns null because no task is pending; after CloseSession
        // the id is unknown.
        Assert.Null(m_Client.WaitForTaskCompletion(session));
        m_Client.CloseSession(session);
        Assert.Contains("does not exist", Assert.ThrowsAny<FaultException>(() => m_Client.CancelSession(session)).Message);

        // A new session is accepted once the first is closed, and it gets a different id.
        Assert.NotEqual(session, m_Client.CreateSession("Invoices", 1, 2));
    }

    [Fact]
    public void TaskComesBackWithTheErrorWhenNoExtractionProcessRuns()
    {
        m_Client.Initialize(new InitSchedulerObject(), 1);
        int session = m_Client.CreateSession("Invoices", 1, 1);
        m_Client.ProcessTask(new SchedulerTask { TaskState = eTask.SchedulerTaskDocument, ProjectPath = "Invoices.fpr" }, session);

        // The first wait returns the failed task, and the second returns null because nothing is
        // left.
        SchedulerTask done = m_Client.WaitForTaskCompletion(session);
        Assert.Equal(eReturnCode.SchedulerReturnError, done.ErrorCode);
        Assert.Contains("ExtractionProcess could not be started", done.ErrorMessage);
        Assert.Null(m_Client.WaitForTaskCompletion(session));
    }

    [Fact]
    public void FolderAndDocumentTasksRunThroughTheExtractionProcessAndStopAtItsLicenceActivation()
    {
        // Replaces the registry path with the ExtractionProcess.exe that sits beside the
        // scheduler's assembly.
        m_Scheduler.SetExtractionProcessPath(Path.Combine(SchedulerHelperClass.GetAssemblyPath(), "ExtractionProcess.exe"));
        string dir = Path.Combine(Path.GetTempPath(), "Scheduler" + Guid.NewGuid().ToString("N"));
        string project = Path.Combine(dir, "Mail.fpr"), batch = Path.Combine(dir, "Batch.xfd"), page = Path.Combine(dir, "Page0.txt");
        Directory.CreateDirectory(dir);
        // Builds a one-class project, a one-page text document saved as an .xdc beside the page,
        // and a batch folder that lists that document.
        File.WriteAllText(project, "<Project><Class ID=\"1\" Name=\"Invoice\"><Field Name=\"Total\" /></Class></Project>");
        File.WriteAllText(page, "Invoice 4711\nTotal 99.50");
        var xdoc = new CscXDocument();
        xdoc.CDoc.SourceFiles.AppendFile(page, "");
        xdoc.Save(Path.ChangeExtension(page, ".xdc"));
        var folder = new CscXFolder();
        folder.DocInfos.AddByFilename(xdoc.FileName);
        folder.Save(batch);

        m_Client.Initialize(new InitSchedulerObject(), 1);
        int session = m_Client.CreateSession("Mail", 1, 1);
        m_Client.SetBatchInfo(new BatchStructureInfo(), session);
        m_Client.ProcessTask(new SchedulerTask { TaskState = eTask.SchedulerTaskFolder, ProjectPath = project, XFolderPath = batch, Extraction = true }, session);
        m_Client.ProcessTask(new SchedulerTask { TaskState = eTask.SchedulerTaskDocument, ProjectPath = project, XFolderPath = batch, Classify = true, Extraction = true, PageCount = 1 }, session);

        // The engines' activation key is not shipped, so the extraction process refuses each task before it loads the project.
        for (int i = 0; i < 2; i++)
        {
            SchedulerTask done = m_Client.WaitForTaskCompletion(session);
            Assert.Equal(eReturnCode.SchedulerReturnError, done.ErrorCode);
            Assert.Contains("not a valid Base-64 string", done.ErrorMessage);
            Assert.Null(done.ProcessedInfo);
        }
        // Reloading the document shows that no extraction class was written to it.
        xdoc.Load(xdoc.FileName);
        Assert.Equal("", xdoc.ExtractionClass);
        m_Client.CloseSession(session);
        Directory.Delete(dir, true);
    }
}
