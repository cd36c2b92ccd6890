Imports System

Namespace TLiB

    ''' <summary>
    ''' Exposes remaining and hourly call counts, and the reset moment as both seconds and DateTime,
    ''' plus Sync.
    ''' </summary>
    Public Interface ITwitterRateLimit
        Property RemainingHits() As Integer
        Property HourlyLimit() As Integer
        Property ResetTimeSeconds() As Integer
        Property ResetDateTime() As DateTime

        Function Sync() As Boolean

    End Interface


End Namespace
