Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Xunit

' Galtarix.Shared is not imported: its window-side Registry would clash with Microsoft.Win32's.
Public Class SharedTests

    <Fact>
    Public Sub Encryption_RoundTripsHidesTheLengthAndRefusesAnotherKey()
        Dim Secret As String = "Pass wörd"
        Dim Brief As String = "a"
        Dim Message As String = ""
        ' Encrypt replaces its first argument by reference; with the same third argument, the
        ' nine-character and the one-character inputs must come out the same length, so the result
        ' does not reveal the password's length.
        Assert.True(Galtarix.Shared.modEncryption.Encrypt(Secret, "key one", 50, Message))
        Assert.True(Galtarix.Shared.modEncryption.Encrypt(Brief, "key one", 50, Message))
        Assert.DoesNotContain("Pass", Secret)
        Assert.Equal(Secret.Length, Brief.Length)

        Dim Copy As String = Secret
        Message = "Password decryption failed"
        ' With the wrong key, Decrypt returns False, leaves Copy unchanged and extends the message
        ' passed in with ": " and a detail.
        Assert.False(Galtarix.Shared.modEncryption.Decrypt(Copy, "key two", Message))
        Assert.Equal(Secret, Copy)
        Assert.StartsWith("Password decryption failed: ", Message)

        ' The right key restores the original text, including the non-ASCII ö.
        Assert.True(Galtarix.Shared.modEncryption.Decrypt(Secret, "key one", Message))
        Assert.Equal("Pass wörd", Secret)
    End Sub

    <Fact>
    Public Sub Culture_ServiceFollowsTheServiceLanguageOnlyWhenSet()
        Const Root As String = "SOFTWARE\GaltarixTests\SharedServiceCulture"
        Dim Before As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Try
            ' There is no ServiceLanguage value under Root\Server yet, so the UI culture is
            ' expected to stay as it was.
            Galtarix.Shared.Culture.InitializeCultureForService(Root)
            Assert.Equal(Before.Name, Thread.CurrentThread.CurrentUICulture.Name)

            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Root & "\Server").SetValue("ServiceLanguage", "de-DE")
            Galtarix.Shared.Culture.InitializeCultureForService(Root)
            Assert.Equal("de-DE", Thread.CurrentThread.CurrentUICulture.Name)
            ' The default for new threads is set as well as the current thread's culture.
            Assert.Equal("de-DE", CultureInfo.DefaultThreadCurrentUICulture.Name)
        Finally
            ' Everything the test changed is restored: both culture settings and the test key
            ' tree; DeleteSubKeyTree with False does not throw when the key is missing.
            Galtarix.Shared.Culture.UninitializeCulture()
            CultureInfo.DefaultThreadCurrentUICulture = Nothing
            Thread.CurrentThread.CurrentUICulture = Before
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(Root, False)
        End Try
    End Sub

    <Fact>
    Public Sub Culture_WindowProgramTakesTheMachineLanguageAndGivesItBack()
        Const Root As String = "SOFTWARE\GaltarixTests\SharedWindowCulture"
        Dim Before As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Try
            ' The window variant reads Language directly under the root key, not under a Server
            ' subkey.
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Root).SetValue("Language", "fr-FR")
            Galtarix.Shared.Culture.InitializeCulture(Root)
            Assert.Equal("fr-FR", Thread.CurrentThread.CurrentUICulture.Name)

            ' UninitializeCulture gives back the culture that was current before
            ' InitializeCulture.
            Galtarix.Shared.Culture.UninitializeCulture()
            Assert.Equal(Before.Name, Thread.CurrentThread.CurrentUICulture.Name)
        Finally
            Thread.CurrentThread.CurrentUICulture = Before
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(Root, False)
        End Try
    End Sub

    <Fact>
    Public Sub DiagnosticSortedList_KeepsKeysSortedAndNamesTheFailingKey()
        Dim List As New Galtarix.Shared.DiagnosticSortedList(Of String, Integer)
        List.Add("zeta", 3)
        List.Add("alpha", 1)
        List.Add("mid", 2)
        ' Values come out in key order, alpha, mid, zeta, not in the order they were added.
        Assert.Equal(New Integer() {1, 2, 3}, List.Values.ToArray())
        Assert.Equal(2, List("mid"))

        ' ToString turns the indexer read into a statement inside the lambda; the exception
        ' message must name the missing key.
        Dim Missing As KeyNotFoundException = Assert.Throws(Of KeyNotFoundException)(Sub() List("gamma").ToString())
        Assert.Contains("gamma", Missing.Message)
        ' A duplicate key fails with an ArgumentException whose message names that key.
        Dim Doubled As ArgumentException = Assert.Throws(Of ArgumentException)(Sub() List.Add("alpha", 9))
        Assert.Contains("alpha", Doubled.Message)
    End Sub

    <Fact>
    Public Sub FileFunctions_CreatesNestedFoldersAndReadsThePrivateFolder()
        Dim Root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Try
            Dim Deep As String = Path.Combine(Path.Combine(Root, "a"), "b")
            ' Neither a nor b exists beforehand, so both levels must be created.
            Galtarix.Shared.FileFunctions.RecursiveCreatePath(Deep)
            Assert.True(Directory.Exists(Deep))

            Dim Config As String = Path.Combine(Root, "MailroomSvr.exe.config")
            File.WriteAllText(Config, "<configuration><runtime><assemblyBinding xmlns=""urn:schemas-microsoft-com:asm.v1"">" & _
                "<probing privatePath=""OEM;lib""/></assemblyBinding></runtime></configuration>")
            ' Of the privatePath list "OEM;lib", only the first entry comes back.
            Assert.Equal("OEM", Galtarix.Shared.FileFunctions.GetPrivateFolder(Config))
        Finally
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub DefineAcceleratorKeys_GivesEachCaptionAFreeLetterAndKeepsGivenOnes()
        Dim Manager As New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager()
        ' Each tool uses its caption as its key, and the assertions look the tools up by that key.
        Dim Captions As String() = {"Batch", "Backup", "E&xit", "Xtra"}
        For Each Caption As String In Captions
            Dim Tool As New Infragistics.Win.UltraWinToolbars.ButtonTool(Caption)
            Tool.SharedProps.Caption = Caption
            Manager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Tool})
        Next

        ' Batch gets B; Backup finds B taken and gets a; E&xit keeps its given x; Xtra finds X
        ' already used by E&xit and gets t.
        Galtarix.Shared.DefineAcceleratorKeys(Manager, "SOFTWARE\Galtarix\Transformation\4.0\Languages")

        Assert.Equal("&Batch", Manager.Tools("Batch").SharedProps.Caption)
        Assert.Equal("B&ackup", Manager.Tools("Backup").SharedProps.Caption)
        Assert.Equal("E&xit", Manager.Tools("E&xit").SharedProps.Caption)
        Assert.Equal("X&tra", Manager.Tools("Xtra").SharedProps.Caption)
    End Sub

End Class
