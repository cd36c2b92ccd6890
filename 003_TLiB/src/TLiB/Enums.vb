' Option sets used by the library's public types, such as list visibility, lookup kind, trend
' period, HTTP method, delivery device and URL shortener.
Namespace TLiB

    Public Enum ListMode
        [Public]
        [Private]
    End Enum

    Public Enum LookupCollectionType
        AutoFollowBack
        AutoUnFollow
        AutoFF
        Normal
        PanelAFB
    End Enum

    Public Enum LookupType
        ScreenNames
        UserIds
    End Enum

    Public Enum TrendFormat
        Trends
        Current
        Daily
        Weekly
    End Enum

    Public Enum Method
        [GET]
        [POST]
    End Enum

    Public Enum DeliveryDevice
        ''' <summary>
        ''' Brackets let the keyword False serve as a member name, so ToString yields "false".
        ''' </summary>
        [false]
        sms
        none
    End Enum

    Public Enum UrlShortener
        TrimUrl
        IsGdUrl
        TinyUrl
        BrStUrl
    End Enum
End Namespace
