Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Forms
Imports Galtarix.Recognizer
Imports DatabaseDialog

''' <summary>
''' Edits the settings of a zone recognition profile on the FineReader settings page, then looks up a record
''' in the small database RecognizerDialogs.csv; prints the saved settings and the chosen record.
''' </summary>
Module Program
    Sub Main()
        Dim Registry As New MpsZoneRecogProfileRegistryClass
        Dim Profile As IMpsZoneRecogProfile = Registry.CreateZoneRecogProfileByClassname("MpsZoneRecogProfileFR")
        Using Dialog As New dlgZoneRecogProfile
            Dialog.Init(Registry, Profile, True, False, False, "Amount")
            If Dialog.ShowDialog() = DialogResult.OK Then Console.WriteLine(Dialog.Profile.DataXML)
        End Using

        Dim Database As New CscDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RecognizerDialogs.csv"))
        Console.WriteLine(String.Join("; ", New DatabaseDialogs().ShowSearchDialog(Database)))
    End Sub
End Module
