' A navigation panel built on an Infragistics explorer bar that turns item clicks into events for
' its host. Group 0 holds the task items and group 1 holds up to ten recent-project slots. The
' host shows or hides these with SetMode, SetRecentProject and SetRecentGroupVisible, and gets
' clicks back as events, with recent projects reported by slot number. Captions are replaced from
' a resource table when the control loads.
Option Strict Off
Option Explicit On 

Imports Infragistics.Win.UltraWinExplorerBar
Imports Galtarix.Shared
Imports System.Resources.ResourceManager

Public Class ctlProjectExBar

    ''' <summary>
    ''' Group and item keys double as resource names, so a key renamed in the designer needs a
    ''' matching resource entry; GetString returns Nothing for a missing name.
    ''' </summary>
    Private m_oResMgr As _
            System.Resources.ResourceManager = _
            New System.Resources.ResourceManager _
                ("Galtarix.ProjectBuilder.ctlProjectExBar_lng", _
                GetType(ctlProjectExBar).Module.Assembly)

#Region " declarations and Events"

    Public Event OnNewInvoiceProject()
    Public Event OnLoadProject()
    Public Event OnShowProjectScript()
    Public Event OnShowProjectSettings()
    Public Event OnShowKnowledgeBaseSettings()
    Public Event OnRecentProject(ByVal index As Integer)

#End Region

    ''' <summary>
    ''' Items are addressed by position, not key, so reordering group 0 in the designer changes
    ''' which tasks hide; positions 2, 3 and 5 are hidden when no project is loaded, and the others
    ''' are left as they are.
    ''' </summary>
    Public Sub SetMode(ByVal bProjectLoaded As Boolean)
        If Not bProjectLoaded Then
            uebProject.Groups(0).Items(2).Visible = False
            uebProject.Groups(0).Items(3).Visible = False
            uebProject.Groups(0).Items(5).Visible = False

        Else
            uebProject.Groups(0).Items(2).Visible = True
            uebProject.Groups(0).Items(3).Visible = True
            uebProject.Groups(0).Items(5).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' index must be a valid position in group 1; it matches the number OnRecentProject later
    ''' reports only while the items sit in key order, e.g. position 3 holding the item keyed
    ''' Project3.
    ''' </summary>
    Public Sub SetRecentProject(ByVal index As Integer, ByVal Name As String, ByVal bVisible As Boolean)
        uebProject.Groups(1).Items(index).Visible = bVisible
        uebProject.Groups(1).Items(index).Text = Name
    End Sub

    Public Sub SetRecentGroupVisible(ByVal bVisible As Boolean)
        uebProject.Groups(1).Visible = bVisible
    End Sub

    ''' <summary>
    ''' Dispatch goes by item key, so it does not depend on item order; a key not listed here raises
    ''' nothing.
    ''' </summary>
    Private Sub uebProject_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles uebProject.ItemClick
        Select Case e.Item.Key
            Case "New Invoice Project"
                RaiseEvent OnNewInvoiceProject()
            Case "Open Project"
                RaiseEvent OnLoadProject()
            Case "Show Script"
                RaiseEvent OnShowProjectScript()
            Case "Knowledge Base"
                RaiseEvent OnShowKnowledgeBaseSettings()
            Case "Project Settings"
                RaiseEvent OnShowProjectSettings()
            ' Recent slots map the key's digit to the index, e.g. clicking Project4 raises
            ' OnRecentProject(4).
            Case "Project0"
                RaiseEvent OnRecentProject(0)
            Case "Project1"
                RaiseEvent OnRecentProject(1)
            Case "Project2"
                RaiseEvent OnRecentProject(2)
            Case "Project3"
                RaiseEvent OnRecentProject(3)
            Case "Project4"
                RaiseEvent OnRecentProject(4)
            Case "Project5"
                RaiseEvent OnRecentProject(5)
            Case "Project6"
                RaiseEvent OnRecentProject(6)
            Case "Project7"
                RaiseEvent OnRecentProject(7)
            Case "Project8"
                RaiseEvent OnRecentProject(8)
            Case "Project9"
                RaiseEvent OnRecentProject(9)
        End Select
    End Sub

    ''' <summary>
    ''' Groups and items are found by key; items not listed here keep their designer captions.
    ''' </summary>
    Private Sub LocalizeExBar()
        uebProject.Groups("Tasks").Text = m_oResMgr.GetString("Tasks")
        uebProject.Groups("Recent Projects").Text = m_oResMgr.GetString("Recent Projects")

        uebProject.Groups("Tasks").Items("New Invoice Project").Text = m_oResMgr.GetString("New Invoice Project")
        uebProject.Groups("Tasks").Items("Open Project").Text = m_oResMgr.GetString("Open Project")
        uebProject.Groups("Tasks").Items("Show Script").Text = m_oResMgr.GetString("Show Script")
        uebProject.Groups("Tasks").Items("Project Settings").Text = m_oResMgr.GetString("Project Settings")
    End Sub

    ''' <summary>
    ''' Runs when the control loads, so captions follow the UI culture current at that moment.
    ''' </summary>
    Private Sub ctlProjectExBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LocalizeExBar()
    End Sub
End Class
