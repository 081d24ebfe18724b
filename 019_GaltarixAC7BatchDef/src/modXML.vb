Option Strict On
Option Explicit On 

''' <summary>
''' Galtarix Capture XML XML API Utility Module
''' </summary>
Public Module modXML
   Public Const XML_TRUE As String = "1"
   Public Const XML_FALSE As String = "0"

#Region "Public Definitions"

   ''' <summary>
   ''' Module-wide switch, on by default, shared by every caller. Values are encoded on write and
   ''' decoded on read only while it is on, so it must match how the stored values were written.
   ''' </summary>
   Private m_bUseUTF7Encoding As Boolean = True
   Public Sub SetUseUTF7Encoding(ByVal bValue As Boolean)
      m_bUseUTF7Encoding = bValue
   End Sub
   Public Function GetUseUTF7Encoding() As Boolean
      GetUseUTF7Encoding = m_bUseUTF7Encoding
   End Function

   ''' <summary>
   ''' Returns a string with one char per UTF-7 byte, so it stays 7-bit ASCII. For example "a" stays
   ''' "a", and "é" (U+00E9) becomes "+AOk-".
   ''' </summary>
   Public Function DoUTF7Encoding(ByVal sInput As String) As String
      Dim i As Integer
      Dim iCoded As Byte
      Dim oStream As IO.Stream
      Dim oSW As IO.StreamWriter

      Dim oEncoded As New Text.StringBuilder

      ' Empty or Nothing input returns "", so a Nothing value is stored as "" while encoding is
      ' on.
      If Len(sInput) = 0 Then Return ""

      oStream = New IO.MemoryStream()
      ' UTF-7 has no preamble, so the stream holds only the encoded text bytes.
      oSW = New IO.StreamWriter(oStream, System.Text.Encoding.UTF7)
      oSW.Write(sInput)
      oSW.Flush()

      ' Rewind before reading back what the writer flushed.
      oStream.Position = 0
      For i = 0 To CInt(oStream.Length - 1)
         iCoded = CByte(oStream.ReadByte())
         oEncoded.Append(ChrW(iCoded))
      Next
      oSW.Close()

      Return oEncoded.ToString()
   End Function

   Public Function DoUTF7Decoding(ByVal sInput As String) As String
      Dim i As Integer
      Dim iUnCoded() As Byte
      Dim oStream As System.IO.Stream
      Dim s As String = ""

      Dim oSR As System.IO.StreamReader

      ' Reverses DoUTF7Encoding: each char is taken as one byte and the bytes are read as UTF-7.
      If Len(sInput) = 0 Then Return ""

      Try
         ReDim iUnCoded(Len(sInput) - 1)
         For i = 0 To sInput.Length - 1
            ' A char above 255 makes CByte overflow, and the handler below then returns the input
            ' unchanged.
            iUnCoded(i) = CByte(AscW(sInput.Substring(i, 1)))
         Next

         oStream = New System.IO.MemoryStream(iUnCoded)
         oSR = New System.IO.StreamReader(oStream, System.Text.Encoding.UTF7)
         s = oSR.ReadToEnd()
         oSR.Close()
      Catch ex As System.Exception
         ' Any failure returns the raw input, so text that was never encoded is passed through
         ' instead of throwing.
         Return sInput
      End Try

      Return s

   End Function

   Public Enum CSSType As Integer
      cssBatchClass
      cssDocumentClass
      cssFolderClass
      cssFormType
   End Enum

#End Region

#Region "Private definitions"

   ''' <summary>
   ''' An unmatched type leaves both ByRef strings as the caller passed them.
   ''' </summary>
   Private Sub GetDefinitionElementCSSXMLStrings(ByVal ElementType As CSSType, ByRef sCSSCollection As String, ByRef sCSSSingleObject As String)
      ' Map the enumeration to the well known strings
      Select Case ElementType
         Case CSSType.cssBatchClass
            sCSSCollection = "BatchClassCustomStorageStrings"
            sCSSSingleObject = "BatchClassCustomStorageString"
         Case CSSType.cssFolderClass
            sCSSCollection = "FolderClassCustomStorageStrings"
            sCSSSingleObject = "FolderClassCustomStorageString"
         Case CSSType.cssDocumentClass
            sCSSCollection = "DocumentClassCustomStorageStrings"
            sCSSSingleObject = "DocumentClassCustomStorageString"
         Case CSSType.cssFormType
            sCSSCollection = "FormTypeCustomStorageStrings"
            sCSSSingleObject = "FormTypeCustomStorageString"
         Case Else
      End Select
   End Sub

#End Region


#Region "Public API functions"
   ''' <summary>
   ''' Searches for FormType
   ''' </summary>
   Public Function GetFormTypeByName(ByVal oDocClasses As DBLiteOpt.ACDataElementCollection, ByVal FTName As String) As DBLiteOpt.ACDataElement
      Dim bFound As Boolean = False
      Dim i, j As Integer
      Dim oFormTypes As DBLiteOpt.ACDataElementCollection
      Dim oDocClass As DBLiteOpt.ACDataElement
      Dim oFormType As DBLiteOpt.ACDataElement = Nothing

      ' Collections are 1-based. The first match wins, taking document classes and then form types
      ' in collection order.
      For i = 1 To oDocClasses.Count
         oDocClass = oDocClasses(i)
         oFormTypes = GetFormTypes(oDocClass)
         For j = 1 To oFormTypes.Count
            oFormType = oFormTypes(j)
            If oFormType.AttributeValue("Name") = FTName Then
               bFound = True

               Exit For
            End If
         Next
         If bFound Then Exit For
      Next

      ' oFormType holds the last element examined, so it is only returned when bFound is set.
      If bFound = True Then
         GetFormTypeByName = oFormType
      Else
         GetFormTypeByName = Nothing
      End If
   End Function

   ''' <summary>
   ''' Searches for DocClassName. The FormType must exists!
   ''' </summary>
   ''' <param name="oBatch">The batch containing user-specified data</param>
   ''' <param name="FTName">Name of the Form Type</param>
   ''' <returns>Name of the Document Class; when not found, empty string is returned </returns>
   ''' <remarks>N.B. The FormType must exists, there is no test for this implemented!</remarks>
   Public Function GetDocClassName(ByVal oBatch As ACDB.Batch, ByRef FTName As String) As String
      Dim bFound As Boolean = False
      Dim oDocClasses As DBLiteOpt.ACDataElementCollection
      Dim i, j As Integer
      Dim oFormTypes As DBLiteOpt.ACDataElementCollection
      Dim oDocClass As DBLiteOpt.ACDataElement = Nothing
      Dim oTestFormType As DBLiteOpt.ACDataElement

      oDocClasses = GetDocClasses(oBatch)

      ' The first document class whose form types hold a FormType with Name equal to FTName wins.
      ' The comparison is case-sensitive.
      For i = 1 To oDocClasses.Count
         oDocClass = oDocClasses(i)
         oFormTypes = GetFormTypes(oDocClass)

         For j = 1 To oFormTypes.Count
            oTestFormType = oFormTypes(j)
            If oTestFormType.AttributeValue("Name") = FTName Then
               bFound = True

               Exit For
            End If
         Next
         If bFound Then
            Exit For
         End If
      Next

      ' oDocClass is the last class visited, so its name is only valid when bFound is set.
      If bFound = True Then
         GetDocClassName = oDocClass.AttributeValue("Name")
      Else
         GetDocClassName = ""
      End If
   End Function

   ''' <summary>
   ''' Searches for DocClass element
   ''' </summary>
   Public Function GetDocClassByName(ByVal oColDocClasses As DBLiteOpt.ACDataElementCollection, ByVal DocClassName As String) As DBLiteOpt.ACDataElement
      Dim i As Integer

      For i = 1 To oColDocClasses.Count
         If oColDocClasses(i).AttributeValue("Name") = DocClassName Then
            Return oColDocClasses(i)
         End If
      Next

      Return Nothing
   End Function

   ''' <summary>
   ''' Get the collection of Document Classes
   ''' </summary>
   Public Function GetDocClasses(ByVal oBatch As ACDB.Batch) As DBLiteOpt.ACDataElementCollection
      Dim oSetup As DBLiteOpt.ACDataElement
      Dim oDocClsCollNode As DBLiteOpt.ACDataElement

      oSetup = oBatch.ExtractSetupACDataElement(0)
      oDocClsCollNode = oSetup.FindChildElementByName("DocumentClasses")

      Return oDocClsCollNode.FindChildElementsByName("DocumentClass")
   End Function

   ''' <summary>
   ''' Searches FormType elements of a given DocClass
   ''' </summary>
   Public Function GetFormTypes(ByRef oDocClass As DBLiteOpt.ACDataElement) As DBLiteOpt.ACDataElementCollection
      Dim oFormTypesNode As DBLiteOpt.ACDataElement

      oFormTypesNode = oDocClass.FindChildElementByName("FormTypes")
      Return oFormTypesNode.FindChildElementsByName("FormType")
   End Function

   ''' <summary>
   ''' Read the value of CSS data element
   ''' </summary>
   ''' <param name="oDataElement">The Batch Class, FolderClass, DocumentClass or FormType data element</param>
   ''' <param name="ElementType">The element type, set by CSSType enumeration</param>
   ''' <param name="CSSName">The name of the CSS</param>
   ''' <returns>The value of CSS</returns>
   ''' <remarks>The value reside in Value attribute of the CSS component. When Value attribute is empty, an empty string is returned</remarks>
   Public Function GetCSSValue(ByVal oDataElement As DBLiteOpt.ACDataElement, ByVal ElementType As CSSType, ByVal CSSName As String) As String
      Dim i As Integer
      Dim oSingleElements As DBLiteOpt.ACDataElementCollection
      Dim oSingleElement As DBLiteOpt.ACDataElement
      Dim oDefinitionElement As DBLiteOpt.ACDataElement
      Dim CollectionName As String = ""
      Dim ObjectName As String = ""
      Dim sRet As String

      GetDefinitionElementCSSXMLStrings(ElementType, CollectionName, ObjectName)

      oDefinitionElement = oDataElement.FindChildElementByName(CollectionName)
      oSingleElements = oDefinitionElement.FindChildElementsByName(ObjectName)

      ' Only the first CSS with a matching Name is read. An unmatched name gives "", with no
      ' decoding.
      For i = 1 To oSingleElements.Count
         oSingleElement = oSingleElements(i)
         If oSingleElement.AttributeValue("Name") = CSSName Then
            sRet = oSingleElement.AttributeValue("Value")
            ' The stored Value is decoded only while the module switch is on.
            If GetUseUTF7Encoding() Then
               sRet = DoUTF7Decoding(sRet)
            End If
            Return sRet
         End If
      Next

      Return ""
   End Function

   ''' <summary>
   ''' Set the CSS and its value
   ''' </summary>
   ''' <param name="oDataElement">The Batch Class, FolderClass, DocumentClass or FormType data element</param>
   ''' <param name="ElementType">The element type, set by CSSType enumeration</param>
   ''' <param name="Name">The name of the CSS</param>
   ''' <param name="Value">The value of CSS</param>
   ''' <remarks>The function will create the CSS if name does not exist, otherwise only the present CSS value will be changed.</remarks>
   Public Sub SetCSSValue(ByVal oDataElement As DBLiteOpt.ACDataElement, ByVal ElementType As CSSType, ByVal Name As String, ByVal Value As String)
      ' Check arguments
      If Name Is Nothing OrElse Name.Length = 0 Then
         Throw New System.Exception("Name of CustomStorageString is nothing or empty.")
      End If

      Dim bFound As Boolean
      Dim i As Integer
      Dim oSingleElements As DBLiteOpt.ACDataElementCollection
      Dim oChildCollection As DBLiteOpt.ACDataElementCollection
      Dim oSingleElement As DBLiteOpt.ACDataElement = Nothing
      Dim oElementDefinition As DBLiteOpt.ACDataElement

      bFound = False
      Dim CollectionName As String = ""
      Dim ObjectName As String = ""

      GetDefinitionElementCSSXMLStrings(ElementType, CollectionName, ObjectName)
      oChildCollection = oDataElement.FindChildElementsByName(CollectionName)
      ' Only the first collection element is used. New CSS entries are created under it as well.
      oElementDefinition = oChildCollection(1)
      oSingleElements = oElementDefinition.FindChildElementsByName(ObjectName)

      For i = 1 To oSingleElements.Count
         oSingleElement = oSingleElements(i)
         ' The name is matched raw and case-sensitive. Only the value is UTF-7 encoded, never the
         ' name.
         If oSingleElement.AttributeValue("Name") = Name Then
            bFound = True
            Exit For
         End If
      Next

      ' Encoding happens after the lookup, so it changes only what gets written to Value.
      If GetUseUTF7Encoding() Then
         ' Convert UTF7
         Value = DoUTF7Encoding(Value)
      End If

      ' An existing entry is overwritten in place. Otherwise a new child is appended, so a name
      ' never gets a duplicate through this method.
      If bFound Then
         oSingleElement.AttributeValue("Name") = Name
         oSingleElement.AttributeValue("Value") = Value
      Else
         Dim oNewElement As DBLiteOpt.ACDataElement
         oNewElement = oElementDefinition.CreateChildElement(ObjectName)
         oNewElement.AttributeValue("Name") = Name
         oNewElement.AttributeValue("Value") = Value
      End If
   End Sub
#End Region

End Module
