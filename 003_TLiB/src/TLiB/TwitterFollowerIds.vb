' Holds one page of follower IDs parsed from an XML node, along with the cursors that point to the
' next and previous pages.
Imports System.Xml
Imports Api

Namespace TLiB
Public Class TwitterFollowerIds
    Implements ITwitterFollowerIds

    Public Sub New()
    End Sub

    Public Sub New(ByVal UserNode As XmlNode)
        Dim idNode As XmlNode
        For Each idNode In UserNode("ids")
            If idNode.InnerText IsNot Nothing Then
                ' Id elements that are blank or only whitespace are skipped. Any other text must
                ' convert to Long; if it doesn't, CType throws and the constructor fails.
                Select Case idNode.InnerText.Trim
                    Case ""
                        'Skip
                    Case Else
                        IDS.Add(CType(idNode.InnerText.Trim, Long))
                End Select
            End If
        Next
        ' The cursors are kept as the text returned by XmlValueReader.GetText. They are not
        ' converted to numbers.
        NextCursor = XmlValueReader.GetText(UserNode("next_cursor"))
        PreviousCursor = XmlValueReader.GetText(UserNode("previous_cursor"))
    End Sub

    Public _IDS As New List(Of Long)
    Public Property IDS() As List(Of Long) Implements ITwitterFollowerIds.IDS
        Get
            Return _IDS
        End Get
        Set(ByVal value As List(Of Long))
            _IDS = value
        End Set
    End Property

    Public _NextCursor As String
    Public Property NextCursor() As String Implements ITwitterFollowerIds.NextCursor
        Get
            Return _NextCursor
        End Get
        Set(ByVal value As String)
            _NextCursor = value
        End Set
    End Property

    Public _PreviousCursor As String
    Public Property PreviousCursor() As String Implements ITwitterFollowerIds.PreviousCursor
        Get
            Return _PreviousCursor
        End Get
        Set(ByVal value As String)
            _PreviousCursor = value
        End Set
    End Property
End Class
End Namespace
