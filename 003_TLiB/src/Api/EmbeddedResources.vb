' Reads manifest resources of the executing assembly and turns them into usable bytes.
' PayloadDecoder.DecodeStream reads a leading flag byte, can DES-decrypt and then inflate what
' follows, and otherwise returns the rest of the stream as it is. StringTable decodes one resource
' into a byte table in its shared constructor, and ReadPackedString pulls length-prefixed UTF-16
' strings out of that table by offset. EmbeddedAssemblyLoader decodes the resource named after the
' assembly into a loaded Assembly, and RegisterResourceResolver hooks the app domain so that it
' can answer resource lookups from that assembly. DecodeStream serializes its callers with one
' lock because every call reuses the same shared buffers.
Imports System.Reflection
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO.Compression

Namespace Api
Friend Class EmbeddedAssemblyLoader
    ''' <summary>
    ''' Set only by the shared constructor. It stays Nothing when no manifest resource has exactly
    ''' the assembly's simple name, and the resolver then answers Nothing to every request.
    ''' </summary>
    Private Shared ReadOnly _resourceAssembly As Assembly

    Shared Sub New()
        If _resourceAssembly Is Nothing Then
            Dim executingAssembly As Assembly = Assembly.GetExecutingAssembly()
            Dim assemblyName As String = executingAssembly.GetName().Name
            ' The names are scanned first, so GetManifestResourceStream is only asked for a name
            ' that is known to exist.
            For Each currentName As String In executingAssembly.GetManifestResourceNames()
                If assemblyName = currentName Then
                    Dim resourceStream As Stream = executingAssembly.GetManifestResourceStream(assemblyName)
                    Dim resourceBytes As Byte() = PayloadDecoder.DecodeStream(resourceStream)
                    _resourceAssembly = Assembly.Load(resourceBytes)
                    Exit For
                End If
            Next
        End If
    End Sub

    Friend Shared Sub RegisterResourceResolver()
        ' Calling this shared method runs the shared constructor first, so the embedded assembly
        ' is already decoded before OnResourceResolve can fire.
        AddHandler AppDomain.CurrentDomain.ResourceResolve, AddressOf OnResourceResolve
    End Sub

    Private Shared Function OnResourceResolve(ByVal sender As Object _
, ByVal args As System.ResolveEventArgs) As Assembly
        If _resourceAssembly Is Nothing Then
            Return Nothing
        End If
        ' The lookup matches only on exact, case-sensitive equality with one of the embedded
        ' assembly's own resource names. Any other name returns Nothing, so other handlers or the
        ' default lookup can still try.
        For Each currentName As String In _resourceAssembly.GetManifestResourceNames()
            If currentName = args.Name Then
                Return _resourceAssembly
            End If
        Next
        Return Nothing
    End Function
End Class
End Namespace


Namespace Api
Friend Class StringTable
    ''' <summary>
    ''' Decoded once from the resource whose name is the assembly name written twice. The offsets
    ''' passed to ReadPackedString index into this array.
    ''' </summary>
    Friend Shared ReadOnly _stringData As Byte()

    Shared Sub New()
        If _stringData Is Nothing Then
            Dim executing As Assembly = Assembly.GetExecutingAssembly
            Dim stream_string As Stream = executing.GetManifestResourceStream(executing.GetName.Name & executing.GetName.Name)
            _stringData = PayloadDecoder.DecodeStream(stream_string)
        End If
    End Sub

    ''' <summary>
    ''' The first byte at offset chooses how long the length prefix is (one, two or four bytes). The
    ''' prefix gives the string's length in bytes, and the string itself follows the prefix.
    ''' </summary>
    Friend Shared Function ReadPackedString(ByVal offset As Integer) As String
        Dim length As Integer = 0
        ' When the top bit is clear, the length fits in one byte (0-127). For example, 0x0A means
        ' 10 bytes, which is five UTF-16 characters starting at offset+1.
        If (_stringData(offset) And &H80) = &H0 Then
            length = _stringData(offset)
            offset += 1
        ElseIf (_stringData(offset) And &H40) = &H0 Then
            length = (_stringData(offset) And &H7F) << 8
            length = length Or _stringData(offset + 1)
            offset += 2
        Else
            length = (_stringData(offset) And &H3F) << 24
            length = length Or (CInt(_stringData(offset + 1)) << 16)
            length = length Or (CInt(_stringData(offset + 2)) << 8)
            length = length Or _stringData(offset + 3)
            offset += 4
        End If
        If length < 1 Then Return String.Empty
        ' Encoding.Unicode reads little-endian UTF-16, so the byte length is expected to be even.
        Dim value As String = Encoding.Unicode.GetString(_stringData, offset, length)
        Return String.Intern(value)
    End Function
End Class
End Namespace


Namespace Api
Friend Class PayloadDecoder
    Private Shared _decryptBuffer As MemoryStream
    Private Shared _inflateBuffer As MemoryStream
    Private Shared _syncRoot As Object
    Private Shared _decryptCapacity As Integer
    Private Shared _inflateCapacity As Integer

    Shared Sub New()
        ' These two sentinel values mean that no fixed capacity was chosen. The first decrypt
        ' buffer is then sized to the source length, and the first inflate buffer to twice the
        ' length of its input.
        _decryptCapacity = Integer.MaxValue
        _inflateCapacity = Integer.MinValue
        _decryptBuffer = Nothing
        _inflateBuffer = Nothing
        _syncRoot = New Object
    End Sub

    ''' <summary>
    ''' The source starts with a flag byte. Bit 0 means an 8-byte IV, then an 8-byte key, then DES
    ''' ciphertext running to the end of the stream. Bit 1 means the data, decrypted or not, is
    ''' deflate-compressed.
    ''' </summary>
    Friend Shared Function DecodeStream(ByVal source As Stream) As Byte()
        ' The lock is held for the whole call because the shared buffers are rewound and rewritten
        ' on every call.
        SyncLock _syncRoot
            Dim current As Stream = source
            Dim result As MemoryStream = Nothing
            Dim flags As Byte = CByte(source.ReadByte() And &HFF)
            If (flags And 1) <> 0 Then
                Dim des As New DESCryptoServiceProvider
                Dim IV As Byte() = New Byte(&H7) {}
                Dim ivRead As Integer = source.Read(IV, 0, 8)
                des.IV = IV
                Dim key As Byte() = New Byte(&H7) {}
                Dim keyRead As Integer = source.Read(key, 0, 8)
                Dim keyIsEmpty As Boolean = True
                For Each b As Byte In key
                    If b <> 0 Then
                        keyIsEmpty = False
                        Exit For
                    End If
                Next
                If keyIsEmpty Then
                    key = Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
                End If
                des.Key = key
                If _decryptBuffer Is Nothing Then
                    If _decryptCapacity = Integer.MaxValue Then
                        _decryptBuffer = New MemoryStream(CInt(source.Length))
                    Else
                        _decryptBuffer = New MemoryStream(_decryptCapacity)
                    End If
                End If
                _decryptBuffer.Position = 0
                Dim decryptor As ICryptoTransform = des.CreateDecryptor
                Dim inputBlockSize As Integer = decryptor.InputBlockSize
                Dim outputBlockSize As Integer = decryptor.OutputBlockSize
                Dim output As Byte() = New Byte(decryptor.OutputBlockSize - 1) {}
                Dim input As Byte() = New Byte(decryptor.InputBlockSize - 1) {}
                Dim position As Integer = CInt(source.Position)
                ' Whole blocks are decrypted only while more than one block remains, so
                ' TransformFinalBlock always gets the last block and removes its padding. For
                ' example, position starts at 17; with a 41-byte stream the loop handles 17-24 and
                ' 25-32, and bytes 33-40 go to the final transform.
                Do While position + inputBlockSize < source.Length
                    Dim bytesRead As Integer = source.Read(input, 0, inputBlockSize)
                    Dim bytesWritten As Integer = decryptor.TransformBlock(input, 0, inputBlockSize, output, 0)
                    _decryptBuffer.Write(output, 0, bytesWritten)
                    position += inputBlockSize
                Loop
                Dim lastRead As Integer = source.Read(input, 0, CInt((source.Length - position)))
                Dim finalBlock As Byte() = decryptor.TransformFinalBlock(input, 0, CInt((source.Length - position)))
                _decryptBuffer.Write(finalBlock, 0, finalBlock.Length)
                ' The rewound decrypted buffer becomes the input of the inflate step. It is also
                ' the result when no inflation follows.
                current = _decryptBuffer
                current.Position = 0
                result = _decryptBuffer
            End If
            If (flags And 2) <> 0 Then
                ' Any error while inflating is swallowed. The result then stays the decrypted
                ' buffer, or stays Nothing for unencrypted input, in which case the method falls
                ' through to the remainder read below.
                Try
                    If _inflateBuffer Is Nothing Then
                        If _inflateCapacity = Integer.MinValue Then
                            _inflateBuffer = New MemoryStream(CInt(current.Length) * 2)
                        Else
                            _inflateBuffer = New MemoryStream(_inflateCapacity)
                        End If
                    End If
                    _inflateBuffer.Position = 0
                    Dim inflater As New DeflateStream(current, CompressionMode.Decompress)
                    Dim chunkSize As Integer = &H3E8
                    Dim chunk As Byte() = New Byte(chunkSize - 1) {}
                    Dim count As Integer
                    Do
                        count = inflater.Read(chunk, 0, chunkSize)
                        If count > 0 Then
                            _inflateBuffer.Write(chunk, 0, count)
                        End If
                    Loop While count >= chunkSize
                    result = _inflateBuffer
                Catch
                End Try
            End If
            If Not (result Is Nothing) Then
                Return result.ToArray
            End If
            ' This is reached when no flag bit produced a result. It returns every byte from the
            ' current source position to the end.
            Dim remaining As Byte() = New Byte(source.Length - source.Position - 1) {}
            Dim remainingRead As Integer = source.Read(remaining, 0, remaining.Length)
            Return remaining
        End SyncLock
    End Function
End Class
End Namespace
