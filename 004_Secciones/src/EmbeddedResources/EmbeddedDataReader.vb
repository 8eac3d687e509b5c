' Loads one embedded resource of the running assembly into a shared byte array, once, when the
' class is first used. It then answers reads at given offsets. Numbers are read as fixed-width
' values with BitConverter, in the platform's byte order. Byte runs carry a variable-length prefix
' that CopyBytesTo decodes before copying.
Namespace EmbeddedResources
    Friend Class EmbeddedDataReader
        ''' <summary>
        ''' Only the shared constructor fills this array, and every instance and shared method reads
        ''' the same bytes.
        ''' </summary>
        Friend Shared ReadOnly _data As Byte()
        Friend ReadOnly _baseOffset As Integer

        Shared Sub New()
            If _data Is Nothing Then
                Dim resourceName As String = "U2VjY2lvbmVzJQ=="
                Dim nameBytes As Byte() = Convert.FromBase64String(resourceName)
                resourceName = System.Text.Encoding.UTF8.GetString(nameBytes, 0, nameBytes.Length)
                Dim resourceStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                _data = StreamInflater.Inflate(97L, resourceStream)
            End If
        End Sub

        Public Sub New()
        End Sub

        Friend Shared Function ReadInt32(ByVal offset As Integer) As Integer
            Return BitConverter.ToInt32(_data, offset)
        End Function

        Friend Shared Function ReadInt64(ByVal offset As Integer) As Long
            Return BitConverter.ToInt64(_data, offset)
        End Function

        Friend Shared Function ReadSingle(ByVal offset As Integer) As Single
            Return BitConverter.ToSingle(_data, offset)
        End Function

        Friend Shared Function ReadDouble(ByVal offset As Integer) As Double
            Return BitConverter.ToDouble(_data, offset)
        End Function

        Friend Shared Sub CopyBytesTo(ByVal destination As Array, ByVal offset As Integer)
            Dim length As Integer = 0
            ' A prefix with bit 7 clear is one byte (0 to 127). Bits 7-6 set to 10 make it two
            ' bytes holding 14 bits, and anything else makes it four bytes holding 30 bits. For
            ' example, 0x81 0x02 gives (0x01 << 8) Or 2 = 258 and skips both bytes.
            If (_data(offset) And 128) = 0 Then
                length = _data(offset)
                offset += 1
            ElseIf (_data(offset) And 64) = 0 Then
                length = (_data(offset) And -129) << 8
                length = length Or _data(offset + 1)
                offset += 2
            Else
                length = (_data(offset) And -193) << 24
                length = length Or (CInt(_data(offset + 1)) << 16)
                length = length Or (CInt(_data(offset + 2)) << 8)
                length = length Or _data(offset + 3)
                offset += 4
            End If
            ' A zero length copies nothing. Otherwise that many bytes go to index 0 of
            ' destination, which must be large enough to hold them.
            If length < 1 Then Return
            Buffer.BlockCopy(_data, offset, destination, 0, length)
        End Sub
    End Class
End Namespace
