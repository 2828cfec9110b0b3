' Stores records in small XML files. Each file has a root element whose direct children are
' records, and each record holds key/value child elements and a numeric userId attribute; a Config
' element's numberOfChild attribute holds the last number assigned. Apart from
' GetAttributeUsingNode, each public routine loads the file from disk on every call and, when it
' changes anything, saves it straight back, so no document state is kept between calls.
' WriteXMLHeader creates the file and WriteXMLNode appends numbered records. ReadXMLNode and
' DeleteXMLNode locate records by userId or by child name, and GetNode does the element lookup
' behind the attribute helpers. Most errors are shown in a message box and turned into empty,
' False or Nothing results.
Imports System.Xml

Module XmlModule

#Region "New XML - Create,  Load, Save functions"

    'Write XML header
    Public Sub WriteXMLHeader(ByVal sInFullFilename As String, ByVal inRoot As String, Optional inAttrib() As String = Nothing)
        ' The writer is created outside the Try, so a path that cannot be opened for writing
        ' raises to the caller instead of showing a message box; an existing file at the path is
        ' overwritten.
        Dim writer As New XmlTextWriter(sInFullFilename, System.Text.Encoding.UTF8)
        Dim fullAttrib As String
        Dim attribKey As String
        Dim attribValue As String

        Try
            ' Document
            writer.WriteStartDocument(True)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 2

            ' Root tag
            writer.WriteStartElement(inRoot)

            ' The root is written as an empty element and the file is closed before any attribute
            ' is added, because attributes are applied afterwards through AddAttrribute, which
            ' reloads and saves the file once per attribute.
            writer.WriteEndElement()

            writer.WriteEndDocument()
            writer.Close()


            ' Adding Attribute to Root element
            If inAttrib IsNot Nothing Then
                ' Each entry must read "key,value". Only the text before the first comma and the
                ' text between the first and second comma are used, and an entry without a comma
                ' throws an index error that ends in the Catch. For example, "numberOfChild,0"
                ' gives the root numberOfChild="0", which WriteXMLNode and DeleteXMLNode later
                ' read as a number.
                For Each fullAttrib In inAttrib
                    attribKey = Split(fullAttrib, ",")(0)
                    attribValue = Split(fullAttrib, ",")(1)
                    AddAttrribute(sInFullFilename, inRoot, attribKey, attribValue)
                Next
            End If

        Catch ex As Exception
            writer.Close()
            MsgBox("XML - WriteHeder, " & ex.Message)
        End Try
    End Sub

#End Region

#Region "XML Attribute functions"

    ''' <summary>
    ''' Reads the attribute from the root when the root's name equals inRoot; otherwise it reads
    ''' from the first matching element found by GetNode's depth-first search. A missing attribute
    ''' or missing element yields an empty string, so callers that assign the result to an Integer
    ''' need the attribute to be present and numeric.
    ''' </summary>
    Public Function GetAttribute(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String) As String
        Dim XMLnode As XmlElement
        Dim XMLdoc As New XmlDocument
        Dim XMLroot As XmlElement
        Dim outValue As String = ""
        Try
            XMLdoc.Load(sInFullFilename)
            XMLroot = XMLdoc.DocumentElement
            If XMLroot.Name = inRoot Then
                outValue = XMLroot.GetAttribute(inAttributeName)
            Else
                XMLnode = GetNode(XMLroot, inRoot)
                If XMLnode IsNot Nothing Then
                    outValue = XMLnode.GetAttribute(inAttributeName)
                End If
            End If
            Return outValue
        Catch ex As Exception
            MsgBox("XML - AddAttrributes, " & ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Reads the attribute straight from the element passed in, without loading any file.
    ''' </summary>
    Public Function GetAttributeUsingNode(ByVal inNodeToSearch As XmlElement, ByVal inAttributeName As String, ByVal inNodeIndex As Integer) As String
        Dim outValue As String = ""


        Try
            outValue = inNodeToSearch.GetAttribute(inAttributeName)

            Return outValue
        Catch ex As Exception
            MsgBox("XML - GetAttributeUsingNode, " & ex.Message)
        End Try
        Return ""

    End Function

    ''' <summary>
    ''' Works like GetAttribute, except that a non-root element is found by position. GetNode with
    ''' an index checks only the direct child of the root at that 1-based position, comparing names
    ''' case-insensitively; with children contact, contact, note, index 3 and name contact find
    ''' nothing and "" is returned.
    ''' </summary>
    Public Function GetAttributeAtNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String, ByVal inNodeIndex As Integer) As String
        Dim XMLnode As XmlElement
        Dim XMLdoc As New XmlDocument
        Dim XMLroot As XmlElement
        Dim outValue As String = ""
        Try
            XMLdoc.Load(sInFullFilename)
            XMLroot = XMLdoc.DocumentElement
            If XMLroot.Name = inRoot Then
                outValue = XMLroot.GetAttribute(inAttributeName)
            Else
                XMLnode = GetNode(XMLroot, inRoot, inNodeIndex)
                If XMLnode IsNot Nothing Then
                    outValue = XMLnode.GetAttribute(inAttributeName)
                End If
            End If
            Return outValue
        Catch ex As Exception
            MsgBox("XML - GetAttributeAtNode, " & ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' SetAttribute replaces an existing value or adds the attribute, and the file is rewritten
    ''' even when no element matched.
    ''' </summary>
    Public Sub AddAttrribute(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String, ByVal inAttributeValue As String)
        Dim XMLnode As XmlElement
        Dim XMLdoc As New XmlDocument
        Dim XMLroot As XmlElement

        Try
            XMLdoc.Load(sInFullFilename)
            XMLroot = XMLdoc.DocumentElement
            If XMLroot.Name = inRoot Then
                XMLroot.SetAttribute(inAttributeName, inAttributeValue)
            Else
                XMLnode = GetNode(XMLroot, inRoot)
                If XMLnode IsNot Nothing Then
                    XMLnode.SetAttribute(inAttributeName, inAttributeValue)
                End If
            End If
            XMLdoc.Save(sInFullFilename)
        Catch ex As Exception
            MsgBox("XML - AddAttrributes, " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Locates the element the same way as AddAttrribute and removes the named attribute; an
    ''' attribute that is already absent is not an error.
    ''' </summary>
    Public Sub RemoveAttrribute(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String, ByVal inAttributeValue As String)
        Dim XMLnode As XmlElement
        Dim XMLdoc As New XmlDocument
        Dim XMLroot As XmlElement

        Try
            XMLdoc.Load(sInFullFilename)
            XMLroot = XMLdoc.DocumentElement
            If XMLroot.Name = inRoot Then
                XMLroot.RemoveAttribute(inAttributeName)
            Else
                XMLnode = GetNode(XMLroot, inRoot)
                If XMLnode IsNot Nothing Then
                    XMLnode.RemoveAttribute(inAttributeName)
                End If
            End If
            XMLdoc.Save(sInFullFilename)
        Catch ex As Exception
            MsgBox("XML - RemoveAttrribute, " & ex.Message)
        End Try
    End Sub

#End Region

#Region "XML Node functions"

    Public Sub WriteXMLNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inChild As String, ByVal NodeArray() As String)
        '*******************************************************************
        'Will create a parrent element
        'any element tags will contain a atribute in order to itendefied them lated
        'Next will create child tags form sub tags
        'to look like this - shown below
        '<contact> <--- parrent tag
        '    <name>Bob</name>
        '    <age>25</age>
        ' </contact>
        '*******************************************************************
        Dim itemState As Integer
        Dim lastUserID As Integer
        Dim numberOfChildTag As Integer
        Dim XMLChildElement As XmlElement
        Dim newChildElement As XmlElement
        Dim XMLdoc As New XmlDocument
        Dim node As XmlNode
        Dim KeyValue As String

        lastUserID = 0
        itemState = 1

        Try
            XMLdoc.Load(sInFullFilename)
            Dim XMLRootElement = XMLdoc.DocumentElement
            ' The Config element must carry a numeric numberOfChild attribute. An empty result
            ' cannot convert to Integer, so the exception ends the call in the Catch before
            ' anything is saved.
            numberOfChildTag = GetAttribute(sInFullFilename, "Config", "numberOfChild")


            ' The loop overwrites lastUserID on every pass, so it ends as the last record's
            ' userId. With userIds 1, 2 and 5, the new record gets 6 and numberOfChild becomes 6;
            ' with no records it stays 0 and the first record gets 1. Every record needs a numeric
            ' userId, or the conversion throws.
            For Each node In XMLRootElement.ChildNodes
                lastUserID = GetAttributeUsingNode(node, "userId", itemState)
                itemState = itemState + 1
            Next

            newChildElement = XMLdoc.CreateElement(inChild)

            ' Each entry "key,value" becomes a child element named key with value as its text, so
            ' "name,Bob" gives <name>Bob</name>. The userId attribute is set inside this loop, so
            ' an empty array appends a record without one.
            For Each KeyValue In NodeArray
                Dim key As String = Split(KeyValue, ",")(0)
                Dim value As String = Split(KeyValue, ",")(1)
                XMLChildElement = XMLdoc.CreateElement(key)
                XMLChildElement.InnerText = value
                newChildElement.AppendChild(XMLChildElement)
                newChildElement.SetAttribute("userId", CStr(lastUserID + 1))

            Next

            XMLRootElement.AppendChild(newChildElement)
            ' numberOfChild is set to the new userId rather than to a count of children, so after
            ' gaps in numbering it can exceed the number of records.
            XMLRootElement.RemoveAttribute("numberOfChild")
            XMLRootElement.SetAttribute("numberOfChild", CStr(lastUserID + 1))

            XMLdoc.Save(sInFullFilename)

        Catch ex As Exception
            MsgBox("XML - WriteNode, " & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Looks a record up by its userId, not by its position. inNodeIndex is compared with the
    ''' userId of each record that has a child element named NodeName, and that child's text is
    ''' returned. Zero is refused up front, and no match or any error gives "".
    ''' </summary>
    Public Function ReadXMLNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inChild As String, ByVal NodeName As String, ByVal inNodeIndex As Integer) As String
        Dim itemState As Integer
        Dim XMLChildElement As XmlElement
        Dim XMLRootElement As XmlNode
        Dim XMLChildNode As XmlNode
        Dim XMLdoc As New XmlDocument

        itemState = 0

        Try
            If inNodeIndex = 0 Then Throw New Exception("Missing iterator, need n number of component")

            XMLdoc.Load(sInFullFilename)

            XMLRootElement = XMLdoc.DocumentElement

            'each loop run once for every child
            'in this case there is one to handle only
            For Each XMLChildNode In XMLRootElement.ChildNodes
                ' itemState is the 1-based position of the current record; GetAttributeAtNode uses
                ' it to reload the file and read that same record's userId.
                itemState = itemState + 1
                'runs for the number of sub elements to parrent tag
                For Each XMLChildElement In (XMLChildNode.ChildNodes)

                    ' Each child of a record is cast to XmlElement, so a text node directly inside
                    ' a record makes the cast fail and the lookup ends in the Catch.
                    Dim itemName As String = XMLChildElement.Name
                    Dim itemValue As String = XMLChildElement.InnerText

                    If NodeName = itemName Then
                        ' For records with userIds 1, 2 and 3, NodeName "name" and inNodeIndex 2,
                        ' the text of the second record's name element is returned. A record
                        ' without a numeric userId makes this conversion throw.
                        Dim userninmber As Integer = GetAttributeAtNode(sInFullFilename, XMLChildNode.Name, "userId", itemState)

                        If userninmber = inNodeIndex Then
                            Return itemValue
                        End If

                    End If

                Next

            Next

        Catch ex As Exception
            MsgBox("XML - ReadXMNode, " & ex.Message)
        End Try

        Return ""
    End Function


    ''' <summary>
    ''' Removes one record, chosen in one of two ways. When NodeName is given, it is a record
    ''' holding a child element with that name. When NodeName is empty and both a key and a non-zero
    ''' value are given, it is the record whose attribute inNodeAttrbKey equals inNodeAttrbValue.
    ''' Returns True once the file is saved and False after an error.
    ''' </summary>
    Public Function DeleteXMLNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inChild As String, Optional ByVal NodeName As String = "", Optional ByVal inNodeAttrbKey As String = "", Optional ByVal inNodeAttrbValue As Integer = 0) As Boolean

        Dim currentUserId As Integer
        Dim childNumber As Integer
        Dim numberOfChildTag As Integer
        Dim XMLChildElement As XmlElement
        Dim XMLRootElement As XmlNode
        Dim XMLdoc As New XmlDocument
        Dim XMLChildNode As XmlNode = Nothing

        numberOfChildTag = 0
        childNumber = 0

        Try
            XMLdoc.Load(sInFullFilename)
            Dim XMLRootElementSource = XMLdoc.DocumentElement
            ' The stored count is read here so it can be written back unchanged when nothing is
            ' removed; it must be numeric, or the conversion throws.
            numberOfChildTag = GetAttribute(sInFullFilename, "Config", "numberOfChild")

            'each loop run once for every child
            'in this case there is one to handle only
            'NOTE this not working if searhcing in a namespace not childnode
            For Each XMLRootElement In XMLRootElementSource.ChildNodes

                If NodeName <> "" Then
                    ' iterate the child nodes of the parent element node
                    For Each XMLChildElement In (XMLRootElement.ChildNodes)
                        Dim itemName As String = XMLChildElement.Name
                        Dim itemValue As String = XMLChildElement.InnerText

                        'runs for the number of sub elements to parrent tag
                        If NodeName = itemName Then
                            XMLChildNode = XMLRootElement
                            Exit For
                        End If
                    Next
                Else
                    If inNodeAttrbKey <> "" And inNodeAttrbValue <> 0 Then
                        currentUserId = GetAttributeUsingNode(XMLRootElement, inNodeAttrbKey, inNodeAttrbValue)
                        If currentUserId = inNodeAttrbValue Then
                            XMLChildNode = XMLRootElement
                        End If
                    End If
                End If

                ' After a removal, the remaining records get inNodeAttrbKey renumbered 1, 2, 3 in
                ' document order, so deleting userId 2 from records 1, 2, 3 leaves userIds 1 and
                ' 2. When the key is empty, as when deleting only by NodeName, the numbers are
                ' left as they were.
                If XMLChildNode IsNot Nothing Then
                    XMLRootElementSource.RemoveChild(XMLChildNode)

                    For Each XMLChildElement In (XMLRootElementSource.ChildNodes)
                        childNumber = childNumber + 1
                        If inNodeAttrbKey <> "" Then
                            XMLChildElement.RemoveAttribute(inNodeAttrbKey)
                            XMLChildElement.SetAttribute(inNodeAttrbKey, CStr(childNumber))
                        End If
                    Next
                End If
            Next

            XMLRootElementSource.RemoveAttribute("numberOfChild")
            ' When no record matched, the previously stored count is kept; otherwise numberOfChild
            ' becomes the renumbering counter.
            If XMLChildNode Is Nothing Then
                childNumber = numberOfChildTag
            End If

            XMLRootElementSource.SetAttribute("numberOfChild", CStr(childNumber))
            XMLdoc.Save(sInFullFilename)
            Return True
        Catch ex As Exception
            MsgBox("XML - DeleteXMLNode, " & ex.Message)
        End Try
        Return False

    End Function


    'find number of child nodes in Root element
    Public Function GetMaxNumberOfNode(ByVal sInFullFilename As String, ByVal inRoot As String) As Integer
        ' Counts every direct child node of the document root, whatever its name, and returns 0
        ' when the file cannot be loaded.
        Dim XMLdoc As New XmlDocument
        Dim XMLRootElement As XmlNode
        GetMaxNumberOfNode = 0
        Try
            XMLdoc.Load(sInFullFilename)
            XMLRootElement = XMLdoc.DocumentElement
            GetMaxNumberOfNode = XMLRootElement.ChildNodes.Count
        Catch ex As Exception
            MsgBox("XML - GetMaxNumberOfNode, " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the record that holds the first child element, in document order, whose text matches
    ''' case-insensitively. The node belongs to a freshly loaded XmlDocument, so changing it does
    ''' not alter the file. No match or an error gives Nothing.
    ''' </summary>
    Public Function GetNodeWithInnerText(ByVal sInFullFilename As String, ByVal inInnertext As String) As XmlNode
        Dim XMLdoc As New XmlDocument
        Dim XMLRootElement As XmlNode
        Dim XMLChildNode As XmlNode
        Dim XMLChildElement As XmlElement


        Try
            XMLdoc.Load(sInFullFilename)
            XMLRootElement = XMLdoc.DocumentElement

            'each loop run once for every child
            'in this case there is one to handle only
            For Each XMLChildNode In XMLRootElement.ChildNodes

                'runs for the number of sub elements to parrent tag
                For Each XMLChildElement In (XMLChildNode.ChildNodes)
                    Dim itemName As String = XMLChildElement.Name
                    Dim itemValue As String = XMLChildElement.InnerText

                    If LCase(itemValue) = LCase(inInnertext) Then
                        Return XMLChildElement.ParentNode
                    End If

                Next
            Next

        Catch ex As Exception
            MsgBox("XML - DeleteXMLNode, " & ex.Message)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Runs the same case-insensitive search over record children as GetNodeWithInnerText, but
    ''' answers only whether any match exists.
    ''' </summary>
    Public Function CheckNodeWithInnerText(ByVal sInFullFilename As String, ByVal inRootNode As XmlNode, ByVal inInnertext As String) As Boolean
        Dim XMLdoc As New XmlDocument
        Dim XMLRootElement As XmlNode
        Dim XMLChildNode As XmlNode
        Dim XMLChildElement As XmlElement


        Try
            XMLdoc.Load(sInFullFilename)
            XMLRootElement = XMLdoc.DocumentElement

            'each loop run once for every child
            'in this case there is one to handle only
            For Each XMLChildNode In XMLRootElement.ChildNodes

                'runs for the number of sub elements to parrent tag
                For Each XMLChildElement In (XMLChildNode.ChildNodes)
                    Dim itemName As String = XMLChildElement.Name
                    Dim itemValue As String = XMLChildElement.InnerText

                    If LCase(itemValue) = LCase(inInnertext) Then
                        Return True
                    End If

                Next
            Next
            Return False
        Catch ex As Exception
            MsgBox("XML - DeleteXMLNode, " & ex.Message)
        End Try
        Return False
    End Function


    ''' <summary>
    ''' With inNodeIndex 0, it searches depth-first: each direct child is compared by exact,
    ''' case-sensitive name, and if it does not match, its own children are searched before moving
    ''' on, so the first match in document order at any depth is returned. With a non-zero index,
    ''' only the direct child at that 1-based position is checked, by case-insensitive name. For
    ''' children a, b, c, index 2 with "B" returns b, while index 1 with "b" returns Nothing.
    ''' </summary>
    Private Function GetNode(ByVal inRootNode As XmlNode, ByVal inNodeToSearch As String, Optional ByVal inNodeIndex As Integer = 0) As XmlNode
        Dim objectNode As XmlNode
        Dim objectToFind As XmlNode = Nothing
        Dim loopCounter As Integer

        loopCounter = 1

        For Each objectNode In inRootNode.ChildNodes

            If inNodeIndex = 0 Then
                'when node index is not specified, get the node name with the frst node name
                If objectNode.Name = inNodeToSearch Then
                    objectToFind = objectNode
                    Exit For
                Else
                    'get the first node that match the node name
                    'even if it in a different root node
                    If objectNode.HasChildNodes Then
                        objectToFind = GetNode(objectNode, inNodeToSearch)
                        If objectToFind IsNot Nothing Then Exit For
                    End If

                    If objectToFind Is Nothing Then
                        If objectNode.Name = inNodeToSearch Then
                            objectToFind = objectNode
                            Exit For
                        End If
                    End If
                End If
            Else
                'when node index is specified, get the node name with the index node value
                If loopCounter = inNodeIndex Then
                    If LCase(objectNode.Name) = LCase(inNodeToSearch) Then
                        objectToFind = objectNode
                        Exit For
                    End If

                End If

                loopCounter = loopCounter + 1
            End If

        Next
        Return objectToFind
    End Function
#End Region

End Module
