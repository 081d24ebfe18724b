' Loads note names for each module from an XML file in the Config folder under a server path, then
' serves them merged with a shared list. The constructor does all the reading once, and afterwards
' the object only answers lookups. Notes are stored under each Module element's Name attribute,
' and a Module named "All" holds notes that are added to every lookup. If the file is absent or
' any load step throws, the availability flag is false and every lookup returns Nothing.
Option Explicit On
Option Strict On

Imports System.Xml
Imports Galtarix.Shared

Public Class ACNotes

  Private Const ACNOTES_XML As String = "ACNotes.xml"
  Private Const AC_NOTES_FOLDER As String = "Config"

  Private m_sConfigFilename As String
  Private m_sConfigPath As String
  Private m_bNotesDefAvailable As Boolean = False
  ''' <summary>
  ''' Keyed by the Module element's Name attribute; each value keeps that module's note names in
  ''' file order.
  ''' </summary>
  Private m_NotesCols As New DiagnosticSortedList(Of String, List(Of String))	' Dictionary of module ID (key) and notes (list)

  Public Sub New(ByVal sServerPath As String)

    Dim oXmlDoc As System.Xml.XmlDocument
    Dim modulesColl As System.Xml.XmlNodeList
    Dim i, j As Integer
    Dim oNode As System.Xml.XmlNode
    Dim oModulesNodes As System.Xml.XmlNodeList
    Dim oModulesNode As System.Xml.XmlNode
    Dim oAttrColl As System.Xml.XmlAttributeCollection
    Dim oAttrNode As System.Xml.XmlNode

    oXmlDoc = New System.Xml.XmlDocument
    ' Clearing the resolver stops the loader from fetching external DTDs or entities that the file
    ' refers to.
    oXmlDoc.XmlResolver = Nothing

    m_sConfigPath = sServerPath & "\" & AC_NOTES_FOLDER
    m_sConfigFilename = m_sConfigPath & "\" & ACNOTES_XML
    ' A missing file is not an error: the object is still built, with availability false.
    If Not System.IO.File.Exists(m_sConfigFilename) Then
      Exit Sub
    End If

    Try

      oXmlDoc.Load(m_sConfigFilename)

      modulesColl = oXmlDoc.DocumentElement.GetElementsByTagName("Modules")

      If modulesColl.Count > 0 Then

        ' Set as soon as any Modules element exists, even if it yields no Module entries.
        m_bNotesDefAvailable = True

        For j = 0 To modulesColl.Count - 1
          oModulesNode = modulesColl.Item(j)
          oModulesNodes = oModulesNode.ChildNodes

          For i = 0 To oModulesNodes.Count - 1
            oNode = oModulesNodes.Item(i)
            If oNode.Name = "Module" Then
              Dim oCol As List(Of String)
              Dim sModuleId As String, p As Integer, q As Integer

              oAttrColl = oNode.Attributes
              oAttrNode = oAttrColl.GetNamedItem("Name")
              If oAttrNode IsNot Nothing Then
                sModuleId = oAttrNode.Value
                oCol = New List(Of String)

                Dim oModuleChildNodes As XmlNodeList
                Dim oModuleChildNode As XmlNode
                Dim oCurrentNode As XmlNode
                Dim oCurrentAttributeColl As XmlAttributeCollection
                Dim oCurrentAttributeNode As XmlNode

                oModuleChildNodes = oNode.ChildNodes

                ' Notes are read two levels below a Module, from the children of each of its child
                ' elements, so a Note placed directly under Module is not collected.
                For p = 0 To oModuleChildNodes.Count - 1
                  oModuleChildNode = oModuleChildNodes.Item(p)
                  For q = 0 To oModuleChildNode.ChildNodes.Count - 1
                    oCurrentNode = oModuleChildNode.ChildNodes(q)
                    If oCurrentNode.Name = "Note" Then
                      oCurrentAttributeColl = oCurrentNode.Attributes
                      oCurrentAttributeNode = oCurrentAttributeColl.GetNamedItem("Name")
                      If oCurrentAttributeNode IsNot Nothing Then oCol.Add(oCurrentAttributeNode.Value)
                    End If
                  Next q
                Next p

                m_NotesCols.Add(sModuleId, oCol)

              End If

            End If
          Next i
        Next j

      Else
        m_bNotesDefAvailable = False
      End If

    Catch ex As Exception
      ' Notes stored before the failure remain in the list, but the false flag hides them from
      ' GetNotesByModuleId.
      m_bNotesDefAvailable = False
    Finally
      oXmlDoc = Nothing
    End Try
  End Sub

  Public ReadOnly Property NotesDefinitionAvailable As Boolean
    Get
      Return (m_bNotesDefAvailable)
    End Get
  End Property

  Public ReadOnly Property ConfigFilename As String
    Get
      Return (m_sConfigFilename)
    End Get
  End Property

  Public ReadOnly Property ConfigPath As String
    Get
      Return m_sConfigPath
    End Get
  End Property

  ''' <summary>
  ''' Returns the "All" notes followed by the module's own notes. For example, All=[A] and Scan=[B]
  ''' give [A, B] for "Scan" and [A] for an unknown ID. Duplicates are kept, and an empty result
  ''' becomes Nothing.
  ''' </summary>
  Public Function GetNotesByModuleId(ByVal sModuleId As String) As List(Of String)
    Dim oNotes As List(Of String)

    oNotes = Nothing

    If m_bNotesDefAvailable Then
      oNotes = New List(Of String)
      If m_NotesCols.ContainsKey("All") Then oNotes.AddRange(m_NotesCols("All"))
      If m_NotesCols.ContainsKey(sModuleId) Then oNotes.AddRange(m_NotesCols(sModuleId))
      If oNotes.Count = 0 Then oNotes = Nothing
    End If

    Return (oNotes)

  End Function

End Class
