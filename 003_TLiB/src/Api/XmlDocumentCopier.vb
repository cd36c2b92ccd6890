Imports System.Xml


Namespace Api

    ''' <summary>
    ''' Rebuilds a document node by node rather than cloning it, so every namespace is dropped and
    ''' only local names remain.
    ''' </summary>
    Friend Class XmlDocumentCopier
        Friend Document As XmlDocument

        Friend Sub New(ByVal value As XmlDocument)
            ' create a new XmlDocument that preserves whitespace
            Document = New XmlDocument()
            Document.PreserveWhitespace = True

            ' duplicate the contents of the given XmlDocument into the new XmlDocument instance
            For Each child As XmlNode In value.ChildNodes
                Document.AppendChild(CopyNode(child))
            Next child
        End Sub

        Private Function CopyNode(ByVal toCopy As XmlNode) As XmlNode

            ' A namespace URI of Nothing with LocalName discards prefixes, so an element p:item is
            ' copied as item.
            Dim result As XmlNode = Document.CreateNode(toCopy.NodeType, toCopy.LocalName, Nothing)

            ' create and transfer the current node's attributes if any
            If toCopy.Attributes IsNot Nothing Then
                For Each attr As XmlAttribute In toCopy.Attributes
                    ' Namespace declarations are skipped because the copied nodes carry no
                    ' namespace they could refer to.
                    If attr.NamespaceURI = "http://www.w3.org/2000/xmlns/" Then
                        Continue For
                    End If
                    If attr.LocalName = "xmlns" Then
                        Continue For
                    End If
                    ' Only the local name is kept, so prefixed attributes lose their prefix as
                    ' well.
                    Dim newAttr As XmlAttribute = Document.CreateAttribute(attr.LocalName)
                    newAttr.Value = attr.Value
                    result.Attributes.Append(newAttr)
                Next attr
            End If

            ' copy a new instance of each child node (recursively)
            For Each child As XmlNode In toCopy.ChildNodes
                result.AppendChild(CopyNode(child))
            Next child

            ' copy the value of the current node if it has value
            If toCopy.Value IsNot Nothing Then
                result.Value = toCopy.Value
            End If

            Return result

        End Function

    End Class


End Namespace
