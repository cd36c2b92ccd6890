' Percent-encodes text for URLs: EscapeString runs Uri.EscapeDataString and then also hex-escapes
' the five characters in ReservedCharacters. EscapeDictionary applies EscapeString to each key and
' each value and returns a new dictionary.
Imports System
Imports System.Collections.Generic
Imports System.Text


Namespace Api

    Friend Class UrlEscaper

        Private Shared ReadOnly ReservedCharacters() As String = {"!", "*", "'", "(", ")"}

        Friend Shared Function EscapeString(ByVal value As String) As String
            Dim sb As New StringBuilder(Uri.EscapeDataString(value))
            For i As Integer = 0 To ReservedCharacters.Length - 1
                ' HexEscape takes the first character of each entry, so "(" becomes "%28". This
                ' runs after EscapeDataString, so the new percent signs are not escaped a second
                ' time.
                sb.Replace(ReservedCharacters(i), Uri.HexEscape(ReservedCharacters(i)(0)))
            Next

            Return sb.ToString()
        End Function

        Friend Shared Function EscapeDictionary(ByVal parameters As Dictionary(Of String, String)) As IDictionary(Of String, String)
            Dim normalized As New Dictionary(Of String, String)()

            For Each item As KeyValuePair(Of String, String) In parameters

                Dim key As String = EscapeString(item.Key)
                Dim value As String = EscapeString(item.Value)

                normalized.Add(key, value)
            Next item
            Return normalized
        End Function

    End Class

End Namespace
