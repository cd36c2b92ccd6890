Imports System


Namespace TLiB

    ''' <summary>
    ''' A reply's body text plus the rate-limit figures that came with it.
    ''' </summary>
    Public Interface ITwitterDataReturn
        Property RawData() As String
        Property RateLimit() As ITwitterRateLimit
    End Interface

End Namespace
