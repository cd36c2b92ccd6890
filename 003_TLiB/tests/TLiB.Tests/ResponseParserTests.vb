Imports System.Windows.Media
Imports Api
Imports TLiB
Imports Xunit

''' <summary>
''' Twitter's XML replies, made here, through ResponseParser and the parsing constructors.
''' </summary>
Public Class ResponseParserTests

    ''' <summary>
    ''' Builds one user element with fixed followers, background colour, notifications and creation
    ''' time, so the tests differ only in id and screen name.
    ''' </summary>
    Private Shared Function UserXml(ByVal id As Long, ByVal screenName As String) As String
        Return "<user><id>" & id & "</id><screen_name>" & screenName & "</screen_name><followers_count>42</followers_count>" &
            "<profile_background_color>C0DEED</profile_background_color><notifications>sms</notifications>" &
            "<created_at>Wed, 08 Apr 2009 19:22:10 +0000</created_at></user>"
    End Function

    <Fact>
    Public Sub ParseUser_ReadsTheUserReply()
        ' LoadReply accepts a leading XML declaration and returns the user element as the root.
        Dim user = ResponseParser.ParseUser("<?xml version=""1.0"" encoding=""UTF-8""?>" & UserXml(12, "alice"))
        Assert.Equal(12L, user.ID)
        Assert.Equal("alice", user.ScreenName)
        Assert.Equal(42, user.FollowersCount)
        Assert.Equal(DeliveryDevice.sms, user.Notifications)
        ' &HDE is the green byte of the hex colour C0DEED.
        Assert.Equal(&HDE, user.ProfileBackgroundColor.G)
        ' The creation time carries +0000, so it is compared in UTC: 19:22:10 on 8 April 2009.
        Assert.Equal(New DateTime(2009, 4, 8, 19, 22, 10, DateTimeKind.Utc), user.CreatedAt.ToUniversalTime())
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under another culture the same text must parse to the same instant, so the date reading
        ' cannot depend on the current culture; this reply also has no XML declaration.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ar-SA")
        Try
            Assert.Equal(user.CreatedAt, ResponseParser.ParseUser(UserXml(12, "alice")).CreatedAt)
        Finally
            ' Restores the thread's culture even if the assert fails, so later tests run
            ' unchanged.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub ParseStatuses_ReadsEveryStatusWithItsUser()
        ' SelectNodes("status") takes the statuses root's status children, so the newline text
        ' between them adds nothing; source holds escaped HTML whose href becomes SourceURL.
        Dim statuses = ResponseParser.ParseStatuses("<statuses type=""array"">" & vbLf &
            "<status><id>7</id><text>hello</text><favorited>true</favorited>" & UserXml(12, "alice") &
            "<source>&lt;a href=&quot;http://x.com&quot;&gt;X&lt;/a&gt;</source></status>" & vbLf &
            "<status><id>8</id><text>bye</text></status></statuses>")
        Assert.Equal(2, statuses.Count)
        Assert.Equal("hello", statuses(0).Text)
        Assert.True(statuses(0).IsFavorited)
        Assert.Equal("alice", statuses(0).User.ScreenName)
        Assert.Equal("http://x.com", statuses(0).SourceURL)
        Assert.Equal(8L, statuses(1).ID)
        ' The second status has no user element, so User stays Nothing.
        Assert.Null(statuses(1).User)
    End Sub

    <Fact>
    Public Sub ParseFollowingIds_ReadsThePageAndItsCursors()
        ' The padded " 6 " still reads as 6 and the empty id is skipped, giving {5, 6}; the
        ' cursors stay text.
        Dim page = ResponseParser.ParseFollowingIds("<id_list><ids>" & vbLf & "<id>5</id><id> 6 </id><id></id></ids>" &
            "<next_cursor>1374</next_cursor><previous_cursor>0</previous_cursor></id_list>")
        Assert.Equal(New Long() {5, 6}, page.IDS)
        Assert.Equal("1374", page.NextCursor)
        Assert.Equal("0", page.PreviousCursor)
    End Sub

    <Fact>
    Public Sub ParseFollowerIds_ReadsThePageAndItsCursors()
        Dim page = ResponseParser.ParseFollowerIds("<id_list><ids><id>9</id>" & vbLf & "<id>10</id></ids>" &
            "<next_cursor>0</next_cursor><previous_cursor>-55</previous_cursor></id_list>")
        Assert.Equal(New Long() {9, 10}, page.IDS)
        Assert.Equal("0", page.NextCursor)
        ' A negative cursor is kept as the text "-55".
        Assert.Equal("-55", page.PreviousCursor)
    End Sub

    <Fact>
    Public Sub GetLookupData_ReadsEveryUserAndRejectsAReplyThatIsNotXml()
        Dim users = ResponseParser.GetLookupData("<users type=""array"">" & UserXml(1, "a") & vbLf & UserXml(2, "b") & "</users>")
        Assert.Equal({"a", "b"}, users.Select(Function(u) u.ScreenName))
        ' JSON fails the XML check, and the exception's hash holds the whole reply text.
        Dim ex = Assert.Throws(Of TwitterException)(Function() ResponseParser.GetLookupData("[{""id"":1}]"))
        Assert.Equal("[{""id"":1}]", ex.Hash.error)
    End Sub

    <Fact>
    Public Sub IsValidJson_TellsJsonFromOtherText()
        ' A lone quoted string is valid JSON.
        Assert.True(ResponseParser.IsValidJson("""ok"""))
        Assert.True(ResponseParser.IsValidJson("{""a"":[1,true,null]}"))
        Assert.False(ResponseParser.IsValidJson("<ok/>"))
        ' A cut-off object makes the reader throw XmlException, so the result is False.
        Assert.False(ResponseParser.IsValidJson("{""a"":"))
        ' Empty text returns False before any reader is made.
        Assert.False(ResponseParser.IsValidJson(""))
    End Sub

    <Fact>
    Public Sub Colors_TurnHexTextIntoAColorAndBack()
        Dim color = Utils.Colors.GetMediaColorFromHex("C0DEED")
        Assert.Equal({CByte(255), CByte(&HC0), CByte(&HDE), CByte(&HED)}, {color.A, color.R, color.G, color.B})
        Assert.Equal("#C0DEED", Utils.Colors.GetHexColorFromMediaColor(color, True))
        ' "FF" comes back as blue 0000FF, and without True there is no # prefix.
        Assert.Equal("0000FF", Utils.Colors.GetHexColorFromMediaColor(Utils.Colors.GetMediaColorFromHex("FF")))
        ' Text that is not hex yields the default Color.
        Assert.Equal(New Color(), Utils.Colors.GetMediaColorFromHex("nothex"))
    End Sub

End Class
