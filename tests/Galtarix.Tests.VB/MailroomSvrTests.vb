Imports System.IO
Imports System.ServiceModel
Imports System.Windows.Forms
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Server.Extraction
Imports Galtarix.Server.Scheduler.Interface
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The mailroom server window (015) behind its licence check: the tests set the branding that MailroomSvr.modMain.Main hands
''' the window, seed a capture installation with a batch of one invoice, serve a scheduler that extracts at once, and create
''' the window directly. Xvfb has no window manager, so the tests raise the window's activation themselves.
''' </summary>
Public Class MailroomSvrTests
    Implements IDisposable

    ''' <summary>
    ''' One fixed path is shared by every fact of the class. xUnit runs a class's facts one at a
    ''' time, and each Dispose deletes the folder, so the next constructor starts from nothing.
    ''' </summary>
    Private Shared ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "GaltarixMailroomSvrTests")
    Private m_Host As ServiceHost
    ''' <summary>
    ''' Set only by OpenWindow, so Dispose must allow Nothing, as in the Main fact.
    ''' </summary>
    Private m_Window As MailroomSvr.frmMain

    ''' <summary>
    ''' The capture installation with its anonymous user (the window logs in with the user of its command line, none here),
    ''' the project Mail with the class Invoice and its field Total, and the scheduler on a free port of this machine.
    ''' </summary>
    Public Sub New()
        RegisterCapture(ServerPath)
        Directory.CreateDirectory(Path.Combine(ServerPath, "Batches"))
        ' Batches holds the batch file MakeBatch writes. Projects holds Mail.fpr, which the batch
        ' names; a name with no file there, such as Missing.fpr, makes processing fail.
        Directory.CreateDirectory(Path.Combine(ServerPath, "TransformationDB", "Projects"))
        File.WriteAllText(Path.Combine(ServerPath, "Users.xml"), "<Users><User Name="""" Password=""""/></Users>")
        File.WriteAllText(Path.Combine(ServerPath, "TransformationDB", "Projects", "Mail.fpr"), "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /></Class></Project>")
        Using Image As New Drawing.Bitmap(200, 100)
            ' The blank page image is saved at the root of the installation, under the name the
            ' batch's Page element gives.
            Image.Save(Path.Combine(ServerPath, "Invoice.png"))
        End Using
        File.WriteAllText(Path.Combine(ServerPath, "Invoice.txt"), "Invoice 4711" & vbLf & "Total 99.50")

        ' The host is kept so that Dispose can close it.
        m_Host = ServeScheduler(New ExtractingScheduler)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The window is disposed first, so its polling timer stops before the scheduler and the
        ' files go.
        If m_Window IsNot Nothing Then m_Window.Dispose()
        m_Host.Close()
        Directory.Delete(ServerPath, True)
        Using Key = Registry.LocalMachine.CreateSubKey(ServerKey)
            Key.DeleteValue("SchedulerPort", False)
        End Using
        ' The user settings the window writes (the polling interval and the image display) are
        ' removed, so one fact's choice never carries into the next. DeleteValue with False
        ' ignores a value that is absent.
        Using Settings = Registry.CurrentUser.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0")
            Settings.DeleteValue("PollingInterval", False)
            Settings.DeleteValue("DisplayImage", False)
        End Using
    End Sub

    ''' <summary>
    ''' Batch 3 "Post" of batch class Mail with the invoice and the project Project, waiting for the mailroom.
    ''' </summary>
    Private Shared Sub MakeBatch(Optional ByVal Project As String = "Mail.fpr")
        Dim File As String = Path.Combine(ServerPath, "Batches", "3.xml")
        Dim Batch = <Batch ID="3" Name="Post" BatchClassName="Mail" Queue="MELTEMEX.Mailroom" State="Ready"><Setup>
                        <BatchClasses><BatchClass Name="Mail" Modules="MELTEMEX.Mailroom"><BatchClassCustomStorageStrings/></BatchClass></BatchClasses>
                        <DocumentClasses><DocumentClass Name="Invoice"><IndexFieldDefinitions/><FormTypes><FormType Name="InvoiceForm"/></FormTypes>
                            <DocumentClassCustomStorageStrings/></DocumentClass></DocumentClasses></Setup>
                        <Documents><Document FormTypeName="InvoiceForm"><Page ImageFile="Invoice.png"/></Document></Documents></Batch>
        Batch.Save(File)
        Dim ACBatch As New ACDB.Batch(File)
        ' The project name goes into the batch class's custom storage string after the XML is
        ' saved, then Save writes it back into 3.xml.
        modXML.SetCSSValue(New ACSetup(ACBatch).SetupElement.FindChildElementByName("BatchClasses").FindChildElementByName("BatchClass"), modXML.CSSType.cssBatchClass, "TM.Project", Project)
        ACBatch.Save()
    End Sub

    ''' <summary>
    ''' Opens the window with the branding of the server and activates it: it logs in and starts polling.
    ''' </summary>
    Private Function OpenWindow() As MailroomSvr.frmMain
        ' The branding is assigned before the window is built, as the field the start hands it
        ' through.
        MailroomSvr.modMain.m_IOEM = New Galtarix.OEM.Product.OEMServerInfo
        m_Window = New MailroomSvr.frmMain
        m_Window.Show()
        ' OnActivated is Protected, so it is invoked by reflection. It raises Activated, whose
        ' handlers log in and enable tmrPolling.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m_Window, {EventArgs.Empty})
        Return m_Window
    End Function

    ''' <summary>
    ''' The item of the main menu's popup Popup at Index.
    ''' </summary>
    Private Shared Function MenuItem(ByVal Window As Form, ByVal Popup As Integer, ByVal Index As Integer) As ToolStripMenuItem
        ' The cast throws when the entry at Index is not a menu item, such as a separator.
        Return CType(CType(Window.MainMenuStrip.Items(Popup), ToolStripMenuItem).DropDownItems(Index), ToolStripMenuItem)
    End Function

    <Fact>
    Public Sub Window_Opens_LogsIntoCaptureAndStartsPolling()
        Dim Window = OpenWindow()

        Assert.Equal("Galtarix Transformation Mailroom Server", Window.Text)
        Assert.Equal({"Batch", "Options", "Help"}, Window.MainMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text.Replace("&", "")))
        Assert.Equal("Process next batch", MenuItem(Window, 0, 0).Text.Replace("&", ""))
        ' EndsWith is used because only the end of the entry is checked.
        Assert.EndsWith("[Info]    00000001 Logging into Capture 10.0...", CStr(Window.lstEventLog.Items(0)))
        Assert.Equal("Idle", Window.stbMain.Panels.Item("State").Text)
        Assert.True(Window.tmrPolling.Enabled)
    End Sub

    <Fact>
    Public Sub ProcessNextBatch_ShowsTheBatchAndTheFieldsOfItsDocument()
        MakeBatch()
        Dim Window = OpenWindow()

        ' The click processes the batch before returning, so the labels and the batch file can be
        ' checked at once.
        MenuItem(Window, 0, 0).PerformClick()

        Assert.Equal("Post", Window.lblBNameVal.Text)
        Assert.Equal("Mail", Window.lblBClassVal.Text)
        Assert.Equal("Mail", Window.lblPrjDesc.Text)
        Assert.Equal("1 / 1", Window.prbBatchProgress.Text)
        ' One document with one field: the batch holds one document, and Invoice in Mail.fpr has
        ' the single field Total.
        Assert.Equal("1 / 1", Window.prbFields.Text)
        Assert.Equal("Completed", XElement.Load(Path.Combine(ServerPath, "Batches", "3.xml")).@State)
        ' A single log entry means that processing logged nothing after the login line.
        Assert.Equal(1, Window.lstEventLog.Items.Count)
    End Sub

    <Fact>
    Public Sub ProcessNextBatch_AFailedBatchCountsAsAnErrorUntilReset()
        MakeBatch("Missing.fpr")
        Dim Window = OpenWindow()

        MenuItem(Window, 0, 0).PerformClick()

        ' Entry 1 is the first entry after the login line; the missing project makes it an error.
        Assert.Contains("[Error]", CStr(Window.lstEventLog.Items(1)))
        Assert.Equal("1", Window.lblNumberOfErrors.Text)
        Window.btnReset.PerformClick()
        Assert.Equal("0", Window.lblNumberOfErrors.Text)
    End Sub

    <Fact>
    Public Sub HideViewer_NarrowsTheWindowAndIsKeptInTheUserSettings()
        Dim Window = OpenWindow()
        Dim Width As Integer = Window.Width

        ' OnClick is Protected, so reflection raises the Click of the picture as a real click
        ' would.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Window.picHideViewer, {EventArgs.Empty})

        ' The window narrows by the viewer's width plus 6. A window 800 wide with a viewer 300
        ' wide ends up 494 wide.
        Assert.Equal(Width - Window.frmCurrentImage.Width - 6, Window.Width)
        Assert.True(Window.picShowViewer.Visible)
        ' The setting is read only after Close, so the fact covers that the value is present once
        ' the window has closed.
        Window.Close()
        Using Settings = Registry.CurrentUser.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0")
            Assert.Equal("0", Settings.GetValue("DisplayImage"))
        End Using
    End Sub

    <Fact>
    Public Sub Polling_TheNewIntervalIsShownAndKeptInTheUserSettings()
        Dim Window = OpenWindow()
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick, Sub()
                                    ' ToArray copies the forms first, because OK closes the dialog
                                    ' and changes OpenForms while the loop runs.
                                    For Each Dialog As MailroomSvr.dlgPolling In Application.OpenForms.OfType(Of MailroomSvr.dlgPolling)().ToArray()
                                        Dialog.nudInterval.Value = 125
                                        Dialog.btnOK.PerformClick()
                                    Next
                                End Sub
        Closer.Start()
        Try
            ' The click shows the polling dialog modally, and the timer above answers it from
            ' inside that loop.
            MenuItem(Window, 1, 0).PerformClick()
        Finally
            Closer.Dispose()
        End Try

        ' 125 seconds is 2 minutes 5 seconds, shown as "02:05".
        Assert.Equal("02:05", Window.stbMain.Panels.Item("Time").Text)
        Assert.EndsWith("Polling interval changed to 125 seconds.", CStr(Window.lstEventLog.Items(Window.lstEventLog.Items.Count - 1)))
        Window.Close()
        Using Settings = Registry.CurrentUser.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0")
            Assert.Equal("125", Settings.GetValue("PollingInterval"))
        End Using
    End Sub

    <Fact>
    Public Sub Main_WithoutCaptureHardwareKey_EndsAtTheLicenceCheck()
        Dim Texts = CloseMessageBoxes(Sub() MailroomSvr.modMain.Main())

        Assert.Equal({"No hardware key was found."}, Texts)
        ' No main window is left open, so Main ended at the licence check before building one.
        Assert.Empty(Application.OpenForms.OfType(Of MailroomSvr.frmMain)())
    End Sub

End Class
