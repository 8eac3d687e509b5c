' Unpacks a second embedded resource into its own shared array on first use. ReadString returns
' the length-prefixed UTF-16 text stored at a given offset.
Namespace EmbeddedResources
    Friend Class EmbeddedStringReader
        Friend Shared ReadOnly _data As Byte()

        Shared Sub New()
            If _data Is Nothing Then
                Dim resourceName As String = "U2VjY2lvbmVzJA=="
                Dim nameBytes As Byte() = Convert.FromBase64String(resourceName)
                resourceName = System.Text.Encoding.UTF8.GetString(nameBytes, 0, nameBytes.Length)
                Dim resourceStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                _data = StreamInflater.Inflate(97L, resourceStream)
            End If
        End Sub

        Public Sub New()
        End Sub

        Friend Shared Function ReadString(ByVal offset As Integer) As String
            Dim length As Integer = 0
            ' The prefix uses the same one-, two- or four-byte scheme as
            ' EmbeddedDataReader.CopyBytesTo. The length counts bytes, not characters, so a
            ' 5-character string has the prefix 10.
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
            If length < 1 Then Return String.Empty
            Dim text As String = System.Text.Encoding.Unicode.GetString(_data, offset, length)
            ' Interning makes equal texts, including repeated reads of the same offset, return one
            ' shared instance.
            Return String.Intern(text)
        End Function
    End Class
End Namespace
