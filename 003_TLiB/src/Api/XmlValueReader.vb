' Reads typed values from the inner text of XML nodes that may be missing. A missing node or
' unparsable text becomes 0, String.Empty, False or DateTime.MinValue, except in ParseDate, where
' text that is present but malformed throws.
Imports System.Text.RegularExpressions

Imports System.Xml


Namespace Api

    Friend Class XmlValueReader


        Friend Shared Function ParseInt(ByVal xmlNode As XmlNode) As Integer
            Dim Intvalue As Integer
            If xmlNode Is Nothing Then
                Intvalue = 0
            ElseIf Not Int32.TryParse(xmlNode.InnerText, Intvalue) Then
                Intvalue = 0
            End If
            Return Intvalue

        End Function

        ''' <summary>
        ''' Same rules as ParseInt, widened to Int64 for ids and counts that overflow Integer.
        ''' </summary>
        Friend Shared Function ParseLong(ByVal xmlNode As XmlNode) As Long
            Dim Longvalue As Long
            If xmlNode Is Nothing Then
                Longvalue = 0
            ElseIf Not Int64.TryParse(xmlNode.InnerText, Longvalue) Then
                Longvalue = 0
            End If
            Return Longvalue
        End Function

        Friend Shared Function GetText(ByVal xmlNode As XmlNode) As String
            ' Returning String.Empty instead of Nothing lets callers use the result without a null
            ' check.
            If xmlNode Is Nothing Then Return String.Empty
            Return xmlNode.InnerText
        End Function

        Friend Shared Function ParseBool(ByVal xmlNode As XmlNode) As Boolean
            If xmlNode Is Nothing Then Return False
            ' Upper-casing makes the test case-insensitive, so "True" or "true" gives True; any
            ' other text gives False.
            Dim s As String = xmlNode.InnerText.ToUpper()
            If s = "FALSE" Then Return False
            If s = "TRUE" Then Return True
            If s = String.Empty Then Return False

            Return False
        End Function


        Friend Shared Function ParseDate(ByVal xmlNode As XmlNode) As DateTime
            If xmlNode Is Nothing Then Return DateTime.MinValue

            Dim s As String = xmlNode.InnerText

            ' Expects a weekday, day, month name, year, h:m:s time and signed offset, for example
            ' "Wed, 08 Apr 2009 19:22:10 +0000". The pattern is unanchored, so it can match inside
            ' longer text.
            Dim rx As New Regex("(?<wkday>\w+),\s(?<mday>\d+)\s(?<mon>\w+)\s(?<year>\d+)\s(?<hour>\d+):(?<mins>\d+):(?<secs>\d+)\s(?<offset>(\+|-)\d+)")
            Dim m As Match = rx.Match(s)

            ' The example becomes "2009 Apr 08 19:22:10 +0000". DateTime.Parse reads the English
            ' month name whatever the current culture, converts the offset to local time, and text
            ' that does not match throws FormatException.
            Return DateTime.Parse(String.Format("{0} {1} {2} {3}:{4}:{5} {6}", m.Groups("year").Value, m.Groups("mon").Value, m.Groups("mday").Value, m.Groups("hour").Value, m.Groups("mins").Value, m.Groups("secs").Value, m.Groups("offset").Value), Globalization.CultureInfo.InvariantCulture)
        End Function

    End Class


End Namespace
