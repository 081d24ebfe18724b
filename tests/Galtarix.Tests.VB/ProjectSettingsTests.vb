Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectBuilder
Imports Xunit

''' <summary>
''' The Project Builder's settings pages and dialogs (023) behind its licence check: the main
''' window is created directly with the branding object, and a timer works each dialog it opens.
''' </summary>
Public Class ProjectSettingsTests
    Implements IDisposable

    Private ReadOnly m_sFolder As String = Path.Combine(Path.GetTempPath(), "ps" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(m_sFolder)
        m_IOEM = New Galtarix.OEM.Product.OEMProjectBuilderInfo
        Galtarix.Locator.modInfo.REG_ROOT = "SOFTWARE\Galtarix\Transformation\4.0"
        Galtarix.Locator.modInfo.REG_SEC_SETTINGS = "Settings"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pfrmMain = Nothing
        Directory.Delete(m_sFolder, True)
    End Sub

    ''' <summary>
    ''' The main window on a project with the classes Invoice and Letter and a text classifier
    ''' view "Words".
    ''' </summary>
    Private Function OpenMain() As frmMain
        Dim sFile As String = Path.Combine(m_sFolder, "p.fpr")
        File.WriteAllText(sFile, "<Project><Class ID=""1"" Name=""Invoice""><Field Name=""Total"" /></Class><Class ID=""2"" Name=""Letter"" />" & _
            "<View Name=""Words"" Type=""TextClassifier"" FDSXmlPath="""" /></Project>")
        pfrmMain = New frmMain
        pfrmMain.LoadProject(sFile)
        Return pfrmMain
    End Function

    ''' <summary>
    ''' The text of a message box, Nothing for another window.
    ''' </summary>
    Private Shared Function MessageText(ByVal oForm As Form) As String
        Dim oField = oForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(oField Is Nothing, Nothing, CStr(oField.GetValue(oForm)))
    End Function

    ''' <summary>
    ''' Runs Action while a timer hands the top visible window to Handler, again on each tick until
    ''' Action returns.
    ''' </summary>
    Private Shared Sub WorkWindows(ByVal Action As Action, ByVal Handler As Action(Of Form))
        Dim oTimer As New Timer With {.Interval = 150}
        AddHandler oTimer.Tick, Sub()
                                    Dim oTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                                    Console.Error.WriteLine("tick " & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & ":" & f.Visible)))
                                    If oTop IsNot Nothing AndAlso oTop.GetType().Name = "dlgErrorMessage" Then
                                        Console.Error.WriteLine("ERR " & String.Join(" | ", AllTexts(oTop)))
                                        oTop.Close()
                                    ElseIf oTop IsNot Nothing Then
                                        Handler(oTop)
                                    End If
                                End Sub
        oTimer.Start()
        Try
            Action()
        Finally
            oTimer.Dispose()
        End Try
    End Sub

    Private Shared Function AllTexts(ByVal c As Control) As IEnumerable(Of String)
        Return {c.Text}.Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) AllTexts(x)))
    End Function

    Private Shared Function Field(Of T)(ByVal oForm As Object, ByVal sName As String) As T
        Return CType(oForm.GetType().GetProperty(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(oForm), T)
    End Function

    <Fact>
    Public Sub AddView_RefusesAnExistingNameAndAddsANewView()
        Dim oMessages As New List(Of String)
        Using oMain As frmMain = OpenMain()
            Dim oPage As New ctlView
            oPage.InitializeControlItems(oMain.Project, New Collection)
            Dim nTry As Integer = 0
            WorkWindows(Sub() CType(oPage.Controls.Find("btnAdd", True)(0), Button).PerformClick(),
                        Sub(oForm)
                            If MessageText(oForm) IsNot Nothing Then
                                oMessages.Add(MessageText(oForm))
                                oForm.Close()
                            ElseIf TypeOf oForm Is dlgAddView Then
                                nTry += 1
                                Field(Of Control)(oForm, "txtViewName").Text = If(nTry = 1, "Words", "Layout")
                                Field(Of Button)(oForm, "OKButton").PerformClick()
                            End If
                        End Sub)
            Assert.Single(oMessages)
            Assert.True(oMain.Project.Views.ItemNameExists("Layout"))
            Dim oGrid As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid = Field(Of Galtarix.Memphis.TreeGrid.AxMpsTreeGrid)(oPage, "mpsView")
            Assert.Equal(2, oGrid.ListCount)
        End Using
    End Sub
End Class
