' Converts between hex color text and WPF Media colors; the hex output goes through a
' System.Drawing color so that ColorTranslator can format it.
Namespace TLiB.Utils
Public Class Colors

    Public Shared Function GetMediaColorFromHex(ByVal hexColor As String) As System.Windows.Media.Color
        Try
            If hexColor IsNot "" Then
                ' Left-pads short input to six digits: "FF" becomes "0000FF" and parses as
                ' #0000FF; input of six or more characters is left as it is.
                For i As Integer = 1 To (6 - hexColor.Length)
                    hexColor = "0" + hexColor
                Next
                Return CType(System.Windows.Media.ColorConverter.ConvertFromString(String.Format("#{0}", hexColor)), System.Windows.Media.Color)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any parse failure returns Nothing, which for this structure is the default color
            ' with all four channels zero.
            Return Nothing
        End Try
    End Function
    Public Shared Function GetHexColorFromMediaColor(ByVal mColor As System.Windows.Media.Color, Optional ByVal IsHashRequired As Boolean = False) As String
        If IsHashRequired Then
            ' ToHtml writes only red, green and blue, so alpha is lost: opaque blue gives
            ' "#0000FF", or "0000FF" without the hash.
            Return System.Drawing.ColorTranslator.ToHtml(GetDrawingColorFromMediaColor(mColor))
        Else
            Return System.Drawing.ColorTranslator.ToHtml(GetDrawingColorFromMediaColor(mColor)).Replace("#", "")
        End If
    End Function

    Private Shared Function GetMediaColorFromDrawingColor(ByVal dColor As System.Drawing.Color) As System.Windows.Media.Color
        Return System.Windows.Media.Color.FromArgb(dColor.A, dColor.R, dColor.G, dColor.B)
    End Function
    Private Shared Function GetDrawingColorFromMediaColor(ByVal mColor As System.Windows.Media.Color) As System.Drawing.Color
        Return System.Drawing.Color.FromArgb(mColor.A, mColor.R, mColor.G, mColor.B)
    End Function
End Class
End Namespace
