' Carries the raw text of one API reply together with its rate-limit figures, exposed through
' ITwitterDataReturn. Callers either hand in a ready rate-limit object or pass four figures, from
' which the second constructor builds a new TwitterRateLimit.
Namespace Api
Friend Class TwitterResponse
    Implements TLiB.ITwitterDataReturn

    Private _rawData As String
    Private _rateLimit As TLiB.ITwitterRateLimit

    Friend Sub New(ByVal raw_data As String, ByVal rate_limit As TLiB.ITwitterRateLimit)
        RawData = raw_data
        RateLimit = rate_limit
    End Sub

    Friend Sub New(ByVal raw_data As String, ByVal remaining_hits As Integer, ByVal hourly_limit As Integer, ByVal reset_time_seconds As Integer, ByVal reset_date_time As Date)
        RawData = raw_data
        ' Writes the backing field directly and fills a fresh TwitterRateLimit, so this response
        ' starts with its own rate-limit object rather than one supplied by the caller.
        _rateLimit = New TLiB.TwitterRateLimit
        _rateLimit.HourlyLimit = hourly_limit
        _rateLimit.RemainingHits = remaining_hits
        _rateLimit.ResetDateTime = reset_date_time
        _rateLimit.ResetTimeSeconds = reset_time_seconds
    End Sub

    Friend Property RawData() As String Implements TLiB.ITwitterDataReturn.RawData
        Get
            Return _rawData
        End Get
        Set(ByVal value As String)
            _rawData = value
        End Set
    End Property

    Friend Property RateLimit() As TLiB.ITwitterRateLimit Implements TLiB.ITwitterDataReturn.RateLimit
        Get
            Return _rateLimit
        End Get
        Set(ByVal value As TLiB.ITwitterRateLimit)
            _rateLimit = value
        End Set
    End Property

End Class
End Namespace
