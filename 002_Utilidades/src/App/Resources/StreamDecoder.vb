Option Strict On

Imports Utilidades
Namespace Global.App.Resources
''' <summary>
''' Turns a resource stream into bytes. A short header decides whether the payload is DES-decrypted,
''' then inflated with Deflate, or returned as it is.
''' </summary>
Friend Class StreamDecoder

    Private Shared MagicNumberStamp As Long = &H61

    ''' <summary>
    ''' Capacidad inicial de los buffers de desencriptado y descompresión
    ''' </summary>
    Private Shared ReadOnly DecryptCapacity As Integer = Integer.MaxValue
    Private Shared ReadOnly DecompressCapacity As Integer = Integer.MinValue

    ''' <summary>
    ''' These buffers are shared across calls and written from position 0 each time, so concurrent
    ''' decodes must go through DecodeSynchronized to avoid interleaving.
    ''' </summary>
    Private Shared ReadOnly DecryptStrm As New IO.MemoryStream(0)
    Private Shared ReadOnly DecompressStrm As New IO.MemoryStream(0)

    Private Shared ReadOnly LockObj As New Object

    ''' <summary>
    ''' Returns the simple name, meaning the text of FullName before its first comma, or the whole
    ''' string when there is no comma.
    ''' </summary>
    Private Shared Function FullName(assem As System.Reflection.Assembly) As String
        Dim fn As String = assem.FullName
        Dim i As Integer = fn.IndexOf(","c)
        If i >= 0 Then
            fn = fn.Substring(0, i)
        End If
        Return fn
    End Function


    ''' <summary>
    ''' Devuelve el PublicKeyToken del ensamblado en bytes
    ''' </summary>
    ''' <param name="assem"></param>
    ''' <returns></returns>
    Private Shared Function GetPublicKeyToken(assem As System.Reflection.Assembly) As Byte()
        Try
            Dim fn As String = assem.FullName
            ' Tries the usual casing first, then lower case; any other casing yields Nothing.
            Dim i As Integer = fn.IndexOf("PublicKeyToken=")
            If i < 0 Then
                i = fn.IndexOf("publickeytoken=")
            End If
            If i < 0 Then
                Return Nothing
            End If
            ' 15 is the length of "PublicKeyToken=", so i now points at the first token character.
            i += 15
            If fn.Chars(i) = "n"c OrElse fn.Chars(i) = "N"c Then
                ' "null"
                Return Nothing
            End If


            ' A token is 16 hex digits; a shorter remainder makes Substring throw, and the Catch
            ' turns that into Nothing.
            Dim s As String = fn.Substring(i, 16)
            Dim keyint As Int64 = Long.Parse(s, System.Globalization.NumberStyles.HexNumber)
            Dim ba As Byte() = BitConverter.GetBytes(keyint)
            ' BitConverter yields host byte order; on little-endian hosts, reversing puts the
            ' bytes in the same order as the hex digits.
            Array.Reverse(ba)
            Return ba
        Catch
        End Try

        Return Nothing
    End Function 'GetPublicKeyToken


    ''' <summary>
    ''' Decodifica el stream bloqueando el acceso a los buffers compartidos
    ''' </summary>
    ''' <param name="strm"></param>
    ''' <returns></returns>
    Friend Shared Function DecodeSynchronized(strm As IO.Stream) As Byte()
        ' The lock serialises use of the shared DecryptStrm and DecompressStrm buffers.
        SyncLock LockObj
            Return DecodeStream(MagicNumberStamp, strm)
        End SyncLock
    End Function ' DecodeSynchronized

    ''' <summary>
    ''' Decodifica el stream; si no se permite el bloqueo, lo hace sin él
    ''' </summary>
    ''' <param name="magicNum"></param>
    ''' <param name="strm"></param>
    ''' <returns></returns>
    Friend Shared Function DecodeSafe(magicNum As Long, strm As IO.Stream) As Byte()
        Try
            Return DecodeSynchronized(strm)
        Catch _
    ex As Security.HostProtectionException
            ' Runs the same decode without the lock when the host forbids synchronization.
            Return DecodeStream(MagicNumberStamp, strm)
        End Try
        ' except that it might fail in partial trust or 
        ' other reduced-privilege scenarios; 
        ' in such cases we use this fallback
    End Function ' DecodeSafe

    Friend Shared Function DecodeStream(magicNum As Long, strm As IO.Stream) As Byte()
        Dim inputStrm As IO.Stream = strm

        Dim resultStrm As IO.MemoryStream = Nothing

        ' (8 * 4) - 5 = 27, and 27 \ 8 = 3, so the first three header bytes are read and
        ' discarded.
        Const k As Integer = (8 * 4) - 5
        For m As Integer = 1 To k \ 8
            strm.ReadByte()
        Next m
        ' At end of stream ReadByte returns -1, which masks to &HFFFF and complements to 0, so no
        ' stage runs and the raw path returns an empty array.
        Dim flags As UShort = CUShort(strm.ReadByte() And &HFFFF)
        ' A stage is enabled when its bit is clear in the stored byte. For &HFD the complement is
        ' &HFF02, so bit 2 (decrypt) is set and bit 8 (inflate) is not.
        flags = CUShort((Not flags))

        If (flags And 2US) <> 0 Then
            Dim des As New Security.Cryptography.DESCryptoServiceProvider
            Dim iv(7) As Byte ' IV is always same length as block size
            ' When the payload is encrypted, the header continues with an 8-byte IV and an 8-byte
            ' key, so cipher text begins at offset 20.
            strm.Read(iv, 0, iv.Length)
            des.IV = iv


            Dim key(7) As Byte ' Key is always 64 bits
            strm.Read(key, 0, key.Length)


            Dim keyIsEmpty As Boolean = True
            For Each bt As Byte In key
                If bt <> 0 Then
                    keyIsEmpty = False
                    Exit For
                End If
            Next

            ' An all-zero key in the stream means the key is the executing assembly's public key
            ' token.
            If keyIsEmpty Then
                key = GetPublicKeyToken(System.Reflection.Assembly.GetExecutingAssembly())
            End If

            des.Key = key

            If DecryptStrm Is Nothing Then
                If DecryptCapacity = Int32.MaxValue Then
                    DecryptStrm.Capacity = CInt(strm.Length)
                Else
                    DecryptStrm.Capacity = DecryptCapacity
                End If
            End If

            DecryptStrm.Position = 0


            Dim DESTransformer As Security.Cryptography.ICryptoTransform = des.CreateDecryptor()

            Dim blockSizeBytes As Integer = DESTransformer.InputBlockSize

            Dim readPosition As Integer, numDecrypted As Integer

            Dim tempBuf As Byte() = New Byte(DESTransformer.OutputBlockSize - 1) {} ' 8 as well

            Dim tempUndecBuf As Byte() = New Byte(DESTransformer.InputBlockSize - 1) {}
            readPosition = CInt(strm.Position)
            ' The strict "<" keeps the last block, even a full one, for TransformFinalBlock, which
            ' strips padding. For a length of 44, the blocks at 20 and 28 go through the loop and
            ' the 8 bytes at 36 are final.
            Do While readPosition + blockSizeBytes < strm.Length ' all but the last block
                strm.Read(tempUndecBuf, 0, blockSizeBytes)
                numDecrypted = DESTransformer.TransformBlock(tempUndecBuf, 0, blockSizeBytes, tempBuf, 0)
                DecryptStrm.Write(tempBuf, 0, numDecrypted)
                readPosition += blockSizeBytes
            Loop
            ' read & decrypt odd bytes (either a full block, or just the rest)
            strm.Read(tempUndecBuf, 0, CInt((strm.Length - readPosition)))
            Dim finalBytes As Byte() = DESTransformer.TransformFinalBlock(tempUndecBuf, 0, CInt((strm.Length - readPosition)))
            DecryptStrm.Write(finalBytes, 0, finalBytes.Length)

            ' Decrypted bytes become the Deflate input, rewound to the start; without
            ' decompression they are the result.
            inputStrm = DecryptStrm ' input to decompress
            inputStrm.Position = 0
            resultStrm = DecryptStrm
        End If

        If (flags And 8US) <> 0 Then

            If DecompressStrm Is Nothing Then
                If DecompressCapacity = Int32.MinValue Then
                    DecompressStrm.Capacity = CInt(inputStrm.Length) * 2
                Else
                    DecompressStrm.Capacity = DecompressCapacity
                End If
            End If

            DecompressStrm.Position = 0


            ' When the payload is not encrypted, Deflate reads the original stream directly from
            ' just after the flag byte.
            Dim zipStrm As New IO.Compression.DeflateStream(inputStrm, IO.Compression.CompressionMode.Decompress)

            Dim bufferSize As Integer = 1000
            Dim buff(bufferSize - 1) As Byte
            Dim bytesRead As Integer
            Do
                bytesRead = zipStrm.Read(buff, 0, bufferSize)
                If bytesRead > 0 Then
                    DecompressStrm.Write(buff, 0, bytesRead)
                End If
            Loop While bytesRead >= bufferSize

            resultStrm = DecompressStrm
        End If

        If resultStrm IsNot Nothing Then
            ' ToArray copies the buffer's contents, up to its Length, into a new array.
            Return resultStrm.ToArray()
        End If

        ' With neither flag set, the remaining payload after the four header bytes is returned
        ' unchanged.
        Dim rawBytes As Byte() = New Byte(CInt(strm.Length - strm.Position) - 1) {}
        strm.Read(rawBytes, 0, rawBytes.Length)
        Return rawBytes
    End Function ' DecodeStream

End Class
End Namespace
