' Works on XML files by path: each public routine loads the file into a new XmlDocument, reads or
' edits it, and saves it back, so no document stays in memory between calls. WriteXMLHeader
' creates the file with an empty root, and WriteXMLNode appends record elements built from
' "name,value" strings. The attribute routines find their target through the recursive GetNode.
' The two delete routines remove a record, renumber the remaining records' userId attributes from
' 1 and rewrite the root's numberOfChild count. Errors appear in a message box.
Imports System.Text
Imports System.Xml

Module XmlModule

    'Create the root for the xml
    Public Sub WriteXMLHeader(ByVal sInFullFilename As String, ByVal inRoot As String, Optional ByVal inAttrib() As String = Nothing)
        'Root of the XML tree 

        Dim xtw As New XmlTextWriter(sInFullFilename, Encoding.UTF8)

        Dim sAttribute As String
        Dim sKey As String
        Dim sValue As String

        ' The writer is constructed before this Try, so a bad path or a locked file raises to the
        ' caller instead of reaching the message box.
        Try
            ' Passing True writes standalone="yes" into the declaration. The root element is
            ' closed straight away, so the new file holds only an empty root.
            xtw.WriteStartDocument(True)
            xtw.Formatting = Formatting.Indented
            xtw.Indentation = 2

            xtw.WriteStartElement(inRoot)
            xtw.WriteEndElement()
            xtw.WriteEndDocument()
            xtw.Close()

            ' Attributes are added only after Close because AddAttrribute reloads and saves the
            ' file by path. Each entry is split at commas into a name and a value, so "Version,1"
            ' sets Version="1". Text after a second comma is dropped, and an entry with no comma
            ' throws and ends in the message box.
            If inAttrib IsNot Nothing Then
                For Each sAttribute In inAttrib
                    sKey = Split(sAttribute, ",")(0)
                    sValue = Split(sAttribute, ",")(1)
                    AddAttrribute(sInFullFilename, inRoot, sKey, sValue)
                Next
            End If
        Catch ex As Exception
            xtw.Close()
            MsgBox("XML - WriteXMLHeader, " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When inRoot names the document element, its attribute is read directly; otherwise GetNode
    ''' searches depth-first for the first element with that name. GetAttribute gives "" for a
    ''' missing attribute, so "" can mean no attribute, no matching element or a load error.
    ''' </summary>
    Public Function GetAttribute(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String) As String
        Dim doc As New XmlDocument()
        Dim rootNode As XmlElement
        Dim searchNode As XmlElement
        Dim sAttributeToGet As String = ""
        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement

            If rootNode.Name = inRoot Then
                sAttributeToGet = rootNode.GetAttribute(inAttributeName)
            Else
                searchNode = GetNode(rootNode, inRoot)
                If Not searchNode Is Nothing Then sAttributeToGet = searchNode.GetAttribute(inAttributeName)
            End If

            Return sAttributeToGet

        Catch ex As Exception
            MsgBox("XML - GetAttribute, " & ex.Message)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' With a nonzero inNodeIndex, GetNode looks only at the root's direct children, counting
    ''' positions from 1 across all of them. The child at that position must also be named inRoot.
    ''' An index of 0 falls back to the depth-first search that GetAttribute uses.
    ''' </summary>
    Public Function GetAttributeAtNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String, ByVal inNodeIndex As Integer) As String
        Dim doc As New XmlDocument()
        Dim rootNode As XmlElement
        Dim searchNode As XmlElement
        Dim sAttributeToGet As String = ""
        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement

            If rootNode.Name = inRoot Then
                sAttributeToGet = rootNode.GetAttribute(inAttributeName)
            Else
                searchNode = GetNode(rootNode, inRoot, inNodeIndex)
                If Not searchNode Is Nothing Then sAttributeToGet = searchNode.GetAttribute(inAttributeName)
            End If

            Return sAttributeToGet

        Catch ex As Exception
            MsgBox("XML - GetAttributeAtNode, " & ex.Message)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' SetAttribute either adds the attribute or overwrites its value. The file is saved even when
    ''' no element matched, which leaves its content unchanged.
    ''' </summary>
    Public Sub AddAttrribute(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String, ByVal inAttributeValue As String)

        Dim doc As New XmlDocument()
        Dim rootNode As XmlElement
        Dim searchNode As XmlElement

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement

            If rootNode.Name = inRoot Then
                rootNode.SetAttribute(inAttributeName, inAttributeValue)
            Else
                searchNode = GetNode(rootNode, inRoot)
                If Not searchNode Is Nothing Then searchNode.SetAttribute(inAttributeName, inAttributeValue)
            End If
            doc.Save(sInFullFilename)
        Catch ex As Exception
            MsgBox("XML - AddAttrributes, " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Works like AddAttrribute, but the target is chosen by its 1-based position among the root's
    ''' direct children, as in GetAttributeAtNode.
    ''' </summary>
    Public Sub AddAttrributeByIndex(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inAttributeName As String, ByVal inAttributeValue As String, ByVal inNodeIndex As Integer)

        Dim doc As New XmlDocument()
        Dim rootNode As XmlElement
        Dim searchNode As XmlElement

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement

            If rootNode.Name = inRoot Then
                rootNode.SetAttribute(inAttributeName, inAttributeValue)
            Else
                searchNode = GetNode(rootNode, inRoot, inNodeIndex)
                If Not searchNode Is Nothing Then searchNode.SetAttribute(inAttributeName, inAttributeValue)
            End If
            doc.Save(sInFullFilename)
        Catch ex As Exception
            MsgBox("XML - AddAttrributeByIndex, " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds an element named inChild with one child element per "name,value" entry, using the
    ''' value as that child's text, and appends it as the last child of the document element. For
    ''' example, "User" with {"UName,user1","Role,admin"} and userId 3 gives &lt;User
    ''' userId="3"&gt;&lt;UName&gt;user1&lt;/UName&gt;&lt;Role&gt;admin&lt;/Role&gt;&lt;/User&gt;.
    ''' </summary>
    Public Function WriteXMLNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inChild As String, ByVal NodeArray() As String, Optional ByVal inAttrib As String = "", Optional ByVal inAttribValue As String = "") As XmlNode
        Dim doc As New XmlDocument()
        Dim rootNode As XmlNode
        Dim tCustNode As XmlNode = Nothing
        Dim tNode As XmlElement = Nothing
        Dim sKey As String
        Dim sValue As String
        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement
            tCustNode = doc.CreateElement(inChild)

            For Each sKeyValue As String In NodeArray
                sKey = Split(sKeyValue, ",")(0)
                sValue = Split(sKeyValue, ",")(1)
                tNode = doc.CreateElement(sKey)
                tNode.InnerText = sValue
                tCustNode.AppendChild(tNode)
            Next
            If inAttrib <> "" And inAttribValue <> "" Then
                ' tCustNode is declared as XmlNode, which has no SetAttribute, so it passes
                ' through the XmlElement variable. The attribute is set only when both its name
                ' and its value are non-empty.
                tNode = tCustNode
                tNode.SetAttribute(inAttrib, inAttribValue)
                tCustNode = tNode
            End If

            rootNode.AppendChild(tCustNode)

            doc.Save(sInFullFilename)

        Catch ex As Exception
            MsgBox("XML - WriteXMLNode, " & ex.Message)
        End Try
        ' The new element is returned even when a later step failed, so it may be missing from the
        ' saved file. A failed load returns Nothing.
        Return tCustNode
    End Function
    ''' <summary>
    ''' Searches two levels below the root. For each record in document order, its child elements
    ''' are checked by name, and the text of the first one named NodeName is returned. Records are
    ''' not filtered by their own name.
    ''' </summary>
    Public Function ReadXMLNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inChild As String, ByVal NodeName As String) As String
        Dim doc As New XmlDocument()
        Dim namenode As XmlNode
        Dim ele As XmlElement
        Dim rootNode As XmlNode

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement

            For Each namenode In rootNode.ChildNodes
                For Each ele In namenode.ChildNodes
                    Dim sName As String = ele.Name
                    Dim sValue As String = ele.InnerText
                    If NodeName = sName Then
                        Return sValue
                    End If
                Next ele
            Next namenode
        Catch ex As Exception
            MsgBox("XML - ReadXMLNode, " & ex.Message)
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Counts every direct child node of the document element, whatever its name or type. Both an
    ''' empty root and an error give 0.
    ''' </summary>
    Public Function GetMaxNumberOfNode(ByVal sInFullFilename As String, ByVal inRoot As String) As Integer
        Dim doc As New XmlDocument()
        Dim rootNode As XmlNode
        Dim iCtr As Integer = 0
        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement
            iCtr = rootNode.ChildNodes.Count
        Catch ex As Exception
            MsgBox("XML - GetMaxNumberOfNode, " & ex.Message)
        End Try

        Return iCtr
    End Function

    ''' <summary>
    ''' With index 0 the search runs depth-first in document order: each child is tested by name and
    ''' then searched recursively before its next sibling, so the first match at any depth wins. The
    ''' recursive call passes no index, so deeper levels always use this mode.
    ''' </summary>
    Private Function GetNode(ByVal inRootNode As XmlNode, ByVal inNodeToSearch As String, Optional ByVal inNodeIndex As Integer = 0) As XmlNode

        Dim listNode As XmlNode = Nothing
        Dim iCtr As Integer = 1

        For Each searchNode As XmlNode In inRootNode.ChildNodes
            If inNodeIndex = 0 Then
                If searchNode.Name = inNodeToSearch Then
                    listNode = searchNode
                    Exit For
                End If
                If searchNode.HasChildNodes Then listNode = GetNode(searchNode, inNodeToSearch)
                If listNode IsNot Nothing Then Exit For
                If listNode Is Nothing Then
                    If searchNode.Name = inNodeToSearch Then
                        listNode = searchNode
                        Exit For
                    End If
                End If
            Else
                'internally process for the index and node to use
                If iCtr = inNodeIndex Then
                    ' iCtr counts every child, not only the children named inNodeToSearch. With
                    ' children Settings, User, User, an index of 2 finds the first User and an
                    ' index of 1 returns Nothing.
                    If searchNode.Name = inNodeToSearch Then
                        listNode = searchNode
                        Exit For
                    End If
                End If
                iCtr = iCtr + 1
            End If
        Next searchNode

        Return listNode
    End Function
    ''' <summary>
    ''' Returns the record, meaning the child of the root, that owns the first grandchild whose text
    ''' exactly equals inInnertext. The node belongs to a document that is never saved, so edits to
    ''' it do not reach the file.
    ''' </summary>
    Public Function GetNodeWithInnerText(ByVal sInFullFilename As String, ByVal inInnertext As String) As XmlNode

        Dim doc As New XmlDocument()
        Dim namenode As XmlNode
        Dim ele As XmlElement
        Dim rootNode As XmlNode

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement

            For Each namenode In rootNode.ChildNodes
                For Each ele In namenode.ChildNodes
                    Dim sName As String = ele.Name
                    Dim sValue As String = ele.InnerText
                    If sValue = inInnertext Then
                        Return ele.ParentNode
                    End If
                Next ele
            Next namenode

        Catch ex As Exception
            MsgBox("XML - GetNodeWithInnerText, " & ex.Message)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Runs the same two-level text scan as GetNodeWithInnerText but reports only whether a match
    ''' exists. After an error, Nothing converts to False.
    ''' </summary>
    Public Function CheckNodeWithInnerText(ByVal sInFullFilename As String, ByVal inRootNode As XmlNode, ByVal inInnertext As String) As Boolean

        Dim doc As New XmlDocument()
        Dim namenode As XmlNode
        Dim ele As XmlElement
        Dim rootNode As XmlNode

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement
            For Each namenode In rootNode.ChildNodes
                For Each ele In namenode.ChildNodes
                    Dim sName As String = ele.Name
                    Dim sValue As String = ele.InnerText
                    If sValue = inInnertext Then
                        Return True
                    End If
                Next ele
            Next namenode
            Return False
        Catch ex As Exception
            MsgBox("XML - CheckNodeWithInnerText, " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes the record whose UName child has the same text as the UName child of
    ''' inXMLNodeToDelete, such as a node returned by GetNodeWithInnerText. The loop does not stop
    ''' at a match, so when UName values repeat, the last one is removed. A node with no UName child
    ''' throws and returns False.
    ''' </summary>
    Public Function DeleteXMLNodeWithNode(ByVal sInFullFilename As String, ByVal inXMLNodeToDelete As XmlNode) As Boolean
        Dim doc As New XmlDocument()
        Dim rootNode As XmlElement
        Dim searchNode As XmlElement
        Dim searchNodeValue As String
        Dim isCtr As Integer
        Dim itCtr As Integer
        Dim inCtr As Integer = 0
        Dim itCtr1 As Integer = 0
        Dim xParentNode As XmlNode = Nothing

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement
            isCtr = GetAttribute(sInFullFilename, "Config", "numberOfChild")

            For Each Node As Object In rootNode.ChildNodes
                For Each searchNode In Node.ChildNodes
                    If searchNode.Name = "UName" Then
                        If searchNode.InnerText = inXMLNodeToDelete.Item("UName").InnerText Then
                            xParentNode = Node
                        End If
                    End If
                Next
            Next

            If xParentNode IsNot Nothing Then
                xParentNode = rootNode.RemoveChild(xParentNode)

                ' The remaining records are renumbered 1 to n in document order, so userIds 1, 2,
                ' 3 become 1, 2 after record 2 is deleted. Removing before setting puts userId
                ' last among each record's attributes.
                For Each searchNode In rootNode.ChildNodes
                    itCtr1 = itCtr1 + 1
                    searchNode.RemoveAttribute("userId")
                    searchNode.SetAttribute("userId", itCtr1)
                Next
            End If


            ' numberOfChild is rewritten from the actual child count even when no record matched.
            itCtr = rootNode.ChildNodes.Count
            rootNode.RemoveAttribute("numberOfChild")
            rootNode.SetAttribute("numberOfChild", itCtr)

            doc.Save(sInFullFilename)

            Return True

        Catch ex As Exception
            MsgBox("XML - DeleteXMLNodeWithNode, " & ex.Message)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Picks the record to remove in one of two modes. When NodeName is given, a record qualifies
    ''' if it has a child element of that name, whatever its text. Otherwise, given a key and a
    ''' nonzero value, a record qualifies when that attribute equals the value. With neither,
    ''' nothing is removed, but numberOfChild is still rewritten.
    ''' </summary>
    Public Function DeleteXMLNode(ByVal sInFullFilename As String, ByVal inRoot As String, ByVal inChild As String, Optional ByVal NodeName As String = "", Optional ByVal inNodeAttrbKey As String = "", Optional ByVal inNodeAttrbValue As Integer = 0) As Boolean
        Dim doc As New XmlDocument()
        Dim rootNode As XmlElement
        Dim searchNode As XmlElement
        Dim searchNodeNextElement As XmlNode
        Dim searchNodeValue As String
        Dim searchNodeAttribute As Integer
        Dim isCtr As Integer
        Dim itCtr As Integer
        Dim inCtr As Integer = 0
        Dim itCtr1 As Integer = 0
        Dim xParentNode As XmlNode = Nothing

        Try
            doc.Load(sInFullFilename)
            rootNode = doc.DocumentElement
            isCtr = GetAttribute(sInFullFilename, "Config", "numberOfChild")

            For Each searchNodeNextElement In rootNode.ChildNodes
                If NodeName <> "" Then
                    For Each searchNode In searchNodeNextElement.ChildNodes
                        searchNodeValue = searchNode.Name()
                        Dim value As String = searchNode.InnerText
                        If NodeName = searchNodeValue Then
                            xParentNode = searchNodeNextElement
                            Exit For
                        End If
                    Next
                ElseIf (inNodeAttrbKey <> "") And (inNodeAttrbValue <> 0) Then
                    ' The attribute text is converted to Integer on assignment, so userId="2"
                    ' matches 2. A record without the attribute gives "", whose conversion throws,
                    ' ends in the message box and returns False.
                    searchNodeAttribute = GetAttributeUsingNode(searchNodeNextElement, inNodeAttrbKey, inNodeAttrbValue)
                    If searchNodeAttribute = inNodeAttrbValue Then
                        xParentNode = searchNodeNextElement
                    End If
                End If
                If Not xParentNode Is Nothing Then
                    rootNode.RemoveChild(xParentNode)
                    For Each searchNode In rootNode.ChildNodes
                        itCtr1 = itCtr1 + 1
                        searchNode.RemoveAttribute("userId")
                        searchNode.SetAttribute("userId", itCtr1)
                    Next
                End If
            Next searchNodeNextElement
            itCtr = rootNode.ChildNodes.Count
            rootNode.RemoveAttribute("numberOfChild")
            rootNode.SetAttribute("numberOfChild", itCtr)

            doc.Save(sInFullFilename)

            Return True

        Catch ex As Exception
            MsgBox("XML - DeleteXMLNode, " & ex.Message)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns the attribute's text, or "" when the element does not have that attribute.
    ''' </summary>
    Public Function GetAttributeUsingNode(ByVal inNodeToSearch As XmlElement, ByVal inAttributeName As String, ByVal inNodeIndex As Integer) As String

        Dim sAttributeToGet As String = ""

        Try
            sAttributeToGet = inNodeToSearch.GetAttribute(inAttributeName)
            Return sAttributeToGet
        Catch ex As Exception
            MsgBox("XML - GetAttributeUsingNode, " & ex.Message)
        End Try

        Return ""

    End Function

End Module
