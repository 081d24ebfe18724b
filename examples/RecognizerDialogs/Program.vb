Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Forms
Imports Galtarix.Recognizer
Imports DatabaseDialog

''' <summary>
''' Edits the settings of a zone recognition profile on the FineReader settings page, then those of a FineReader
''' page recognition profile, then looks up a record in the small database RecognizerDialogs.csv; prints the saved
''' settings and the chosen record.
''' </summary>
Module Program
    Sub Main()
        Dim Registry As New MpsZoneRecogProfileRegistryClass
        Dim Profile As IMpsZoneRecogProfile = Registry.CreateZoneRecogProfileByClassname("MpsZoneRecogProfileFR")
        Using Dialog As New dlgZoneRecogProfile
            Dialog.Init(Registry, Profile, True, False, False, "Amount")
            If Dialog.ShowDialog() = DialogResult.OK Then Console.WriteLine(Dialog.Profile.DataXML)
        End Using

        Dim PageRegistry As MpsPageRecogProfileRegistry = New MpsPageRecogProfileRegistryClass
        Using PageForm As New Form With {.Text = "Page recognition profile", .AutoSize = True}
            Dim PageControl As New ctlPageRecogProfile
            Dim OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            PageForm.Controls.AddRange(New Control() {PageControl, OK})
            PageForm.AcceptButton = OK
            PageControl.Init(PageRegistry, PageRegistry.CreatePageRecogProfileByClassname("MpsPageRecogProfileFR"), False, New MpsRecogProfiles)
            If PageForm.ShowDialog() = DialogResult.OK Then
                PageControl.SaveChanges()
                Console.WriteLine(PageControl.Profile.DataXML)
            End If
        End Using

        Dim Database As New CscDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RecognizerDialogs.csv"))
        Console.WriteLine(String.Join("; ", New DatabaseDialogs().ShowSearchDialog(Database)))
    End Sub
End Module
