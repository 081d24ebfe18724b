Imports System.IO
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.Common
Imports Xunit

''' <summary>
''' The capture libraries 019 and 017 on a batch of the capture host stand-in.
''' </summary>
Public Class CaptureTests

    ''' <summary>
    ''' Shared by every test in the class as the capture installation folder: RegisterCapture points
    ''' AscentInfo at it, and the tests write their setup, notes, AEX and project files into it or
    ''' into its Config subfolder. File.WriteAllText replaces any same-named file, so each test
    ''' starts from the content it writes itself.
    ''' </summary>
    Private Shared ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "GaltarixCaptureTests")
    ''' <summary>
    ''' The ACBatchMapping delimiters are copied into constants so the expected CSS strings below
    ''' are built from the same characters the mapping code splits on. In these tests D211 separates
    ''' entries, D212 separates the parts of one entry (for example a field from its extraction
    ''' name), and D214 separates a table column from its global column ID.
    ''' </summary>
    Private Const D211 As Char = ACBatchMapping.CSSDelimiter211
    Private Const D212 As Char = ACBatchMapping.CSSDelimiter212
    Private Const D213 As Char = ACBatchMapping.CSSDelimiter213
    Private Const D214 As Char = ACBatchMapping.CSSDelimiter214

    ''' <summary>
    ''' The shared constructor runs once, before the first test of the class. Registration therefore
    ''' comes before any test reads AscentInfo, which matters because AscentInfo reads the version
    ''' only once.
    ''' </summary>
    Shared Sub New()
        ' The capture installation: AscentInfo reads its version once per process.
        RegisterCapture(ServerPath)
        ' The notes test writes ACNotes.xml into this folder, and the ConfigPath assertion expects
        ' it beneath ServerPath.
        Directory.CreateDirectory(Path.Combine(ServerPath, "Config"))
    End Sub

    ''' <summary>
    ''' Batch class Invoices; folder class Supplier; document class Invoice with two fields, the
    ''' table Items and the form type InvoiceForm holding an OMR zone and a zonal zone.
    ''' </summary>
    Private Shared Function MakeSetup() As ACSetup
        ' Each call writes its own GUID-named batch file, so CSS values that one test stores never
        ' appear in the setup of another test.
        Dim sFile = Path.Combine(ServerPath, Guid.NewGuid().ToString() & ".xml")
        ' The batch defines one field in the folder class and four in the document class, with Qty
        ' and Price carrying TableName Items. The form has three zones: an OMR zone for Paid that
        ' overrides the threshold to 70 and the values to No/Yes, a zonal zone for Number, and a
        ' group zone for Paid. Paid is not a field definition; it exists only as a zone name. The
        ' empty CustomStorageStrings elements give SetCSSValue a place to add entries.
        Dim oBatch = <Batch BatchClassName="Invoices"><Setup>
                         <RecognitionProfiles>
                             <RecognitionProfile Name="Zonal" Type="3"/>
                             <RecognitionProfile Name="Checkbox" Type="5"><OmrOptions Shape="50" FalseValue="N" TrueValue="Y" ConfidenceAlgorithm="2"/></RecognitionProfile>
                         </RecognitionProfiles>
                         <BatchClasses><BatchClass Name="Invoices"><BatchClassCustomStorageStrings/></BatchClass></BatchClasses>
                         <FolderClasses><FolderClass Name="Supplier"><IndexFieldDefinitions><IndexFieldDefinition Name="City"/></IndexFieldDefinitions></FolderClass></FolderClasses>
                         <DocumentClasses><DocumentClass Name="Invoice">
                             <IndexFieldDefinitions>
                                 <IndexFieldDefinition Name="Number"/><IndexFieldDefinition Name="Total"/>
                                 <IndexFieldDefinition Name="Qty" TableName="Items"/><IndexFieldDefinition Name="Price" TableName="Items"/>
                             </IndexFieldDefinitions>
                             <FormTypes><FormType Name="InvoiceForm"><IndexZones>
                                 <IndexZone IndexFieldDefinitionName="Paid" RecognitionProfileName="Checkbox" PageNumber="1" ZoneLeft="1" ZoneTop="1" ZoneWidth="9" ZoneHeight="9">
                                     <OmrIndexZone OverrideThreshold="1" Threshold="70" OverrideValue="1" FalseValue="No" TrueValue="Yes"/>
                                 </IndexZone>
                                 <IndexZone IndexFieldDefinitionName="Number" RecognitionProfileName="Zonal" PageNumber="1" ZoneLeft="1" ZoneTop="20" ZoneWidth="90" ZoneHeight="9"/>
                                 <IndexZone IndexFieldDefinitionName="Paid" RecognitionProfileName="Checkbox" PageNumber="1" ZoneLeft="1" ZoneTop="1" ZoneWidth="9" ZoneHeight="9">
                                     <GroupIndexZone ForceDisplay="0" ConcatChar="" MinSet="1" MaxSet="1" Algorithm="0"/>
                                 </IndexZone>
                             </IndexZones></FormType></FormTypes>
                             <DocumentClassCustomStorageStrings/>
                         </DocumentClass></DocumentClasses>
                     </Setup></Batch>
        oBatch.Save(sFile)
        ' The XML is read back from disk through ACDB.Batch. ACSetup is disposable, so each caller
        ' wraps it in Using.
        Return New ACSetup(New ACDB.Batch(sFile))
    End Function

    <Fact>
    Public Sub AscentInfoReadsTheCaptureInstallation()
        ' With the installation that RegisterCapture sets up, the version is expected to be KC10,
        ' so KC10OrGreater holds and KC10SP2OrGreater does not.
        Assert.Equal(AscentInfo.eCaptureVersion.KC10, AscentInfo.CaptureVersion)
        Assert.True(AscentInfo.KC10OrGreater)
        Assert.False(AscentInfo.KC10SP2OrGreater)
        Assert.Equal("Capture", AscentInfo.AppTitleWithoutVersion)
        ' ConfigPath is compared as the exact string ServerPath plus a backslash and Config, not
        ' as a normalised path.
        Assert.Equal(ServerPath & "\Config", AscentInfo.ConfigPath)
    End Sub

    <Fact>
    Public Sub SetupOfABatchGivesItsClassesAndFields()
        Using oSetup = MakeSetup()
            Dim oBatchClass = oSetup.SetupElement.FindChildElementByName("BatchClasses").FindChildElementByName("BatchClass")
            ' The value contains a non-ASCII character, so the round trip through the CSS storage
            ' is checked. A key that was never set reads back as an empty string, not Nothing.
            modXML.SetCSSValue(oBatchClass, modXML.CSSType.cssBatchClass, "TM.Project", "Rechnungen Ü.fpr")
            Assert.Equal("Rechnungen Ü.fpr", oSetup.GetBatchClassCSSValue("TM.Project"))
            Assert.Equal("", oSetup.GetBatchClassCSSValue("TM.PublishFolder"))

            Dim oDocClass = oSetup.GetACDocClassByName("Invoice")
            ' The keys come back ordered by name (Number, Price, Qty, Total), not in the order the
            ' XML defines them (Number, Total, Qty, Price). Table columns are included and marked
            ' by IsTableColumn. Paid is absent because it appears only as a zone.
            Assert.Equal(New String() {"Number", "Price", "Qty", "Total"}, oDocClass.IndexFields.Keys)
            Assert.True(oDocClass.IndexFields("Qty").IsTableColumn)
            Assert.Equal("Items", oDocClass.IndexFields("Qty").TableName)
            Assert.False(oDocClass.IndexFields("Number").IsTableColumn)
            ' An unknown document class gives Nothing. An unknown form type at the end of this
            ' block gives an empty string instead.
            Assert.Null(oSetup.GetACDocClassByName("Receipt"))

            Assert.Equal("City", oSetup.GetACFolderClassByName("Supplier").GetFields().Values(0).Name)
            Assert.Equal("InvoiceForm", oSetup.GetACFormTypes().Single().Name)
            Assert.Equal("Invoice", oSetup.GetDocClassName("InvoiceForm"))
            Assert.Equal("", oSetup.GetDocClassName("Receipt"))
        End Using
    End Sub

    <Fact>
    Public Sub NotesOfAModuleComeAfterTheNotesOfAll()
        ' Notes of the module All come first, followed by the notes of the requested module. A
        ' module with no entry of its own gets only the All notes, and a server path with no notes
        ' file gives Nothing rather than an empty array.
        File.WriteAllText(Path.Combine(ServerPath, "Config", "ACNotes.xml"),
            "<ACNotes><Modules><Module Name=""All""><Notes><Note Name=""Damaged""/></Notes></Module>" &
            "<Module Name=""MELTEMEX.Mailroom""><Notes><Note Name=""Unreadable""/></Notes></Module></Modules></ACNotes>")
        Dim oNotes As New ACNotes(AscentInfo.ServerPath)
        Assert.Equal(New String() {"Damaged", "Unreadable"}, oNotes.GetNotesByModuleId("MELTEMEX.Mailroom"))
        Assert.Equal(New String() {"Damaged"}, oNotes.GetNotesByModuleId("MELTEMEX.Validation"))
        Assert.Null(New ACNotes(Path.Combine(ServerPath, "None")).GetNotesByModuleId("All"))
    End Sub

    <Fact>
    Public Sub CssValuesAreStoredAsUtf7AndReadBack()
        ' The value holds characters above 127 (ChrW 212, ChrW 211 and é), so storing it forces
        ' the encoding path.
        Dim sValue = "Number" & ChrW(212) & "XNumber" & ChrW(211) & "Total" & ChrW(212) & "Betrag é"
        Using oSetup = MakeSetup()
            ' The collection is one-based, as the oStored(1) check below with a Count of 1 also
            ' shows. Index 1 is the only document class, Invoice.
            Dim oDocClass = oSetup.DocClasses(1)
            modXML.SetCSSValue(oDocClass, modXML.CSSType.cssDocumentClass, "TM.ExtractionFields", "old")
            ' Setting the same key twice and then finding a Count of 1 shows that a second
            ' SetCSSValue replaces the entry instead of adding another one.
            modXML.SetCSSValue(oDocClass, modXML.CSSType.cssDocumentClass, "TM.ExtractionFields", sValue)
            Dim oStored = oDocClass.FindChildElementByName("DocumentClassCustomStorageStrings").FindChildElementsByName("DocumentClassCustomStorageString")
            Assert.Equal(1, oStored.Count)
            ' Every character of the stored attribute is below 128, yet GetCSSValue on the next
            ' line returns the original value exactly.
            Assert.True(oStored(1).AttributeValue("Value").All(Function(c) AscW(c) < 128))
            Assert.Equal(sValue, modXML.GetCSSValue(oDocClass, modXML.CSSType.cssDocumentClass, "TM.ExtractionFields"))
        End Using
        ' Text that is not one byte per char is passed through as it is.
        Assert.Equal("Ā+", modXML.DoUTF7Decoding("Ā+"))
    End Sub

    <Fact>
    Public Sub OmrZoneConfidenceFollowsBlacknessAroundTheThreshold()
        Using oSetup = MakeSetup()
            Dim oZones = oSetup.GetFormTypeByName("InvoiceForm").FindChildElementByName("IndexZones").FindChildElementsByName("IndexZone")
            ' The zones collection is one-based: zone 1 is the OMR zone with threshold 70, zone 2
            ' is the zonal Number zone, and zone 3 is the group zone.
            Dim oOmrZone As New ACIndexZone(oZones(1), oSetup)
            ' A blackness above the threshold gives a high confidence (0.85 → 96), and one below
            ' it gives a low confidence (0.4 → 5). A zonal zone gives 0 for the same blackness.
            Assert.Equal(96, oOmrZone.GetConfidence(0.85))
            Assert.Equal(5, oOmrZone.GetConfidence(0.4))
            Assert.Equal(0, New ACIndexZone(oZones(2), oSetup).GetConfidence(0.85))
            ' A PickBest group takes the value of its most confident member.
            Dim oGroup As New ACIndexZone(oZones(3), oSetup)
            oGroup.AddGroupMemZone(oOmrZone)
            oOmrZone.SetBlackness(0.85)
            ' The blackness 0.85 lies above the threshold, so the member reads as true. The group
            ' returns the zone's own TrueValue Yes, not the profile's Y.
            Assert.Equal("Yes", oGroup.GetValue())
        End Using
    End Sub

    <Fact>
    Public Sub AexFileReadsNameValueLinesAndRefusesOthers()
        Dim sGood = Path.Combine(ServerPath, "Good.aex")
        ' The good file holds a section header, a bare module-name line and name=value lines.
        ' Constructing from it must not throw.
        File.WriteAllText(sGood, "[Modules]" & vbCrLf & "Mailroom" & vbCrLf & "RuntimeProgram=MailroomSvr.exe" & vbCrLf & "SupportsTableFields=True" & vbCrLf)
        Dim oAex As New AEXFile(sGood)
        Dim sBad = Path.Combine(ServerPath, "Bad.aex")
        File.WriteAllText(sBad, "[Modules]" & vbCrLf & "Mailroom" & vbCrLf & "RuntimeProgram MailroomSvr.exe" & vbCrLf)
        ' A value line without an equals sign makes the constructor throw
        ' ArgumentOutOfRangeException.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New AEXFile(sBad))
    End Sub

    <Fact>
    Public Sub DocumentClassFieldsMapToExtractionFields()
        Using oSetup = MakeSetup()
            Dim oDocClass = oSetup.DocClasses(1)
            ' Gone is not a field of Invoice. Its pair is therefore dropped: Date resolves to
            ' Nothing, and CSS_Fields is written back with only the Number and Total pairs.
            modXML.SetCSSValue(oDocClass, modXML.CSSType.cssDocumentClass, CSS_DC_EXTRACTIONFIELDS, "Number" & D212 & "InvoiceNumber" & D211 & "Total" & D212 & "Amount" & D211 & "Gone" & D212 & "Date")
            ' The display field is given in lower case and comes back as Total, so the match
            ' ignores case and returns the defined spelling.
            modXML.SetCSSValue(oDocClass, modXML.CSSType.cssDocumentClass, CSS_DC_DISPLAYFIELDS, "total")
            Dim oBatchMapping As New ACBatchMapping(oSetup)
            ' ACResultMapping is indexed by the extraction field name and returns the AC field
            ' mapped to it.
            Dim oResult As New ACResultMapping(oBatchMapping) With {.DocumentClassName = "Invoice", .ExtractionClass = "Invoice"}

            Assert.Equal("Number", oResult("InvoiceNumber").ACFieldName)
            Assert.Equal("Total", oResult("Amount").ACFieldName)
            Assert.Null(oResult("Date"))
            Assert.Equal(New String() {"Total"}, oResult.GetDisplayFields())
            Dim oMapping = oBatchMapping.GetDocClassFieldMapping("Invoice")
            ' FieldMappings keys are lower case, and the Items table appears as a single table
            ' entry.
            Assert.True(oMapping.FieldMappings("items").IsTable)
            Assert.Equal("Number" & D212 & "InvoiceNumber" & D211 & "Total" & D212 & "Amount", oMapping.CSS_Fields)
            ' A document class that the setup does not define gives Nothing.
            Assert.Null(oBatchMapping.GetDocClassFieldMapping("Receipt"))
        End Using
    End Sub

    <Fact>
    Public Sub FolderClassFieldsMapToFolderFields()
        Using oSetup = MakeSetup()
            Dim oMapping As New ACFolderMapping(oSetup.GetACFolderClassByName("Supplier"))
            ' Assigning the property parses the string and drops the pair whose folder field Gone
            ' does not exist. Reading it back re-serialises only the valid pair, City→Town.
            oMapping.CSS_FC_FOLDERFIELDS = "City" & D212 & "Town" & D211 & "Gone" & D212 & "Street"
            Assert.Equal("City", oMapping("Town").ACFolderFieldName)
            Assert.Null(oMapping("Street"))
            Assert.Equal("City" & D212 & "Town", oMapping.CSS_FC_FOLDERFIELDS)
            Assert.Equal("", oMapping.CSS_FC_DISPLAYFIELDS)
            ' The display field is stored in the defined case, so CITY reads back as City.
            oMapping.CSS_FC_DISPLAYFIELDS = "CITY"
            Assert.Equal("City", oMapping.CSS_FC_DISPLAYFIELDS)
        End Using
    End Sub

    <Fact>
    Public Sub TableColumnsMapToTheGlobalColumnsOfTheProject()
        Dim sProject = Path.Combine(ServerPath, "Invoices.fpr")
        ' The project defines two global columns: ID 3 is Quantity and ID 7 is UnitPrice.
        File.WriteAllText(sProject, "<Project><GlobalColumn ID=""3"" Name=""Quantity""/><GlobalColumn ID=""7"" Name=""UnitPrice""/></Project>")
        Dim oColumns = [Global].LoadProject(sProject).GlobalColumns
        Using oSetup = MakeSetup()
            Dim oMapping As New ACDocClassFieldMapping(New AscentCaptureAdminMod.DocumentClass(oSetup.DocClasses(1)))
            ' The table columns Qty and Price are folded into one lower-case items entry beside
            ' the two plain fields, which gives three keys.
            Assert.Equal(New String() {"items", "number", "total"}, oMapping.FieldMappings.Keys)
            Dim oTable = oMapping.FieldMappings("items")
            oTable.XDocFieldName = "LineItems"
            ' In setup mode each column name is checked against the Items table. Gone is dropped
            ' even though ID 7 exists, while Qty→3 links Qty to Quantity.
            oTable.InitTableMappingForSetup("Qty" & D214 & "3" & D211 & "Price" & D214 & "7" & D211 & "Gone" & D214 & "7", oColumns)
            Assert.Equal("Qty", oTable.GetTableMapping().GetAscentColName("Quantity"))
            ' CSS_Tables holds the table name, the extraction table name and the column list, all
            ' separated by D212. The columns are ordered by name (Price before Qty), and Gone is
            ' absent.
            Assert.Equal("Items" & D212 & "LineItems" & D212 & "Price" & D214 & "7" & D211 & "Qty" & D214 & "3", oMapping.CSS_Tables)
        End Using
        Dim oRuntime As New ACTableMapping()
        ' The runtime init has no document class to check against. Gone is left out here because
        ' its ID 9 matches no global column, which leaves 2 columns.
        oRuntime.InitTableMappingForRuntime("Qty" & D214 & "3" & D211 & "Price" & D214 & "7" & D211 & "Gone" & D214 & "9", oColumns)
        Assert.Equal("Price", oRuntime.GetColumnByExtractionColumnName("UnitPrice").ACColName)
        Assert.Equal(2, oRuntime.GetColumnCount())
        ' A table that maps no column.
        oRuntime.InitTableMappingForRuntime("", oColumns)
        ' Initialising with an empty string replaces the earlier columns and leaves none.
        Assert.Equal(0, oRuntime.GetColumnCount())
        Dim sError As String = ""
        ' A missing project file returns Nothing and puts a message into the error argument.
        Assert.Null([Global].LoadProject(Path.Combine(ServerPath, "None.fpr"), sError))
        Assert.NotEqual("", sError)
    End Sub

    <Fact>
    Public Sub GlobalPathsLieInTheCaptureInstallation()
        Assert.Equal(ServerPath & "\TransformationDB\Projects", [Global].PublishPath())
        Assert.Equal(ServerPath & "\Mailroom.aex", [Global].AexPath())
        ' The GUID string is uppercase hexadecimal in the 8-4-4-4-12 pattern, wrapped in braces.
        Assert.Matches("^\{[0-9A-F]{8}(-[0-9A-F]{4}){3}-[0-9A-F]{12}\}$", [Global].CreateGUIDStr())
    End Sub

End Class
