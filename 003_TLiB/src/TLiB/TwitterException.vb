' Defines the exception raised for Twitter API failures. It carries the request context (auth
' type, method, URL, web response and status) and an optional parsed error hash. ParseErrorHash
' turns a response body into that hash: a body that loads as XML yields the request and error
' element texts, and a body that cannot be handled as XML is kept whole as the error text.
Imports System.Xml
Imports Api

Namespace TLiB
Public Class TwitterException
    Inherits Exception
    Implements ITwitterException

    ''' <summary>
    ''' Pairs the request path with the error message that the service reported.
    ''' </summary>
    Public Class TwitterErrorHash
        Implements ITwitterErrorHash

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The node's child elements are looked up by names taken from the string table. Their text
        ''' fills request and error.
        ''' </summary>
        Public Sub New(ByVal node As XmlNode)
            request = XmlValueReader.GetText(node(StringTable.ReadPackedString(142)))
            [error] = XmlValueReader.GetText(node(StringTable.ReadPackedString(157)))
        End Sub

        ''' <summary>
        ''' エラー時に返されたHTMLぽい奴
        ''' </summary>
        Public Sub New(ByVal str As String)
            ' The request stays empty because a body that is not XML gives no request path.
            request = ""
            [error] = str
        End Sub

        Private _error As String
        Public Property [error]() As String Implements ITwitterErrorHash.[error]
            Get
                Return _error
            End Get
            Set(ByVal value As String)
                _error = value
            End Set
        End Property

        Private _request As String
        Public Property request() As String Implements ITwitterErrorHash.request
            Get
                Return _request
            End Get
            Set(ByVal value As String)
                _request = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns Nothing when the XML loads but no node matches the selected path. If anything in the
    ''' Try block throws, it returns a hash that wraps the raw text. It rethrows only when errstring
    ''' is Nothing.
    ''' </summary>
    Friend Shared Function ParseErrorHash(ByVal errstring As String) As TwitterErrorHash
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(errstring)
            Dim Node As XmlNode = doc.SelectSingleNode(StringTable.ReadPackedString(133))
            Dim hash As TwitterErrorHash = Nothing
            If Node IsNot Nothing Then
                hash = New TwitterErrorHash(Node)
            End If
            Return hash
        Catch ex As Exception
            If errstring IsNot Nothing Then
                Return New TwitterErrorHash(errstring)
            End If
            Throw ex
        End Try
    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal Message As String, _
                   Optional ByVal ErrorHash As TwitterErrorHash = Nothing)

        MyBase.New(Message)
        Me.Hash = ErrorHash

    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception, _
                   Optional ByVal ErrorHash As TwitterErrorHash = Nothing)

        MyBase.New(Message, InnerException)
        Me.Hash = ErrorHash

    End Sub

    Public Sub New(ByVal InnerException As Exception, _
                   Optional ByVal ErrorHash As TwitterErrorHash = Nothing)

        ' InnerException must not be Nothing, because its Message is read to build the base
        ' exception.
        MyBase.New(InnerException.Message, InnerException)
        Me.Hash = ErrorHash

    End Sub

    ''' <summary>
    ''' These backing fields are public, so callers can bypass the properties. The string fields
    ''' start as empty strings, not Nothing.
    ''' </summary>
    Public _AuthType As String = String.Empty
    Public Property AuthType() As String Implements ITwitterException.AuthType
        Get
            Return _AuthType
        End Get
        Set(ByVal value As String)
            _AuthType = value
        End Set
    End Property

    Public _Hash As TwitterErrorHash
    Public Property Hash() As TwitterErrorHash Implements ITwitterException.Hash
        Get
            Return _Hash
        End Get
        Set(ByVal value As TwitterErrorHash)
            _Hash = value
        End Set
    End Property

    Public _Method As String = String.Empty
    Public Property Method() As String Implements ITwitterException.Method
        Get
            Return _Method
        End Get
        Set(ByVal value As String)
            _Method = value
        End Set
    End Property

    Public _Response As System.Net.WebResponse
    Public Property Response() As System.Net.WebResponse Implements ITwitterException.Response
        Get
            Return _Response
        End Get
        Set(ByVal value As System.Net.WebResponse)
            _Response = value
        End Set
    End Property

    Public _Status As System.Net.WebExceptionStatus
    Public Property Status() As System.Net.WebExceptionStatus Implements ITwitterException.Status
        Get
            Return _Status
        End Get
        Set(ByVal value As System.Net.WebExceptionStatus)
            _Status = value
        End Set
    End Property

    Public _Url As String = String.Empty
    Public Property Url() As String Implements ITwitterException.Url
        Get
            Return _Url
        End Get
        Set(ByVal value As String)
            _Url = value
        End Set
    End Property

End Class
End Namespace
