' Part of the 3dstool stand-in: BLZ (backward LZ) decompression and compression of code.bin.
Module Blz
    Sub Decompress(o As Options)
        Dim c = File.ReadAllBytes(o.File)
        If c.Length < 8 Then Throw New InvalidDataException(o.File & " is not BLZ-compressed")
        Dim top = BitConverter.ToInt32(c, c.Length - 8) And &HFFFFFF, bottom = CInt(c(c.Length - 5))
        Dim size = (c.Length + BitConverter.ToUInt32(c, c.Length - 4)) And &HFFFFFFFFL
        If top > c.Length OrElse bottom < 8 OrElse bottom > top OrElse size < c.Length - bottom Then Throw New InvalidDataException(o.File & " is not BLZ-compressed")
        ' Decoded in place, backwards: the bytes before the compressed region stay as they are.
        Dim b = New Byte(CInt(size) - 1) {}
        Array.Copy(c, b, c.Length - bottom)
        Dim src = c.Length - bottom, dst = CInt(size), last = c.Length - top
        Try
            Do While src > last
                src -= 1
                Dim flags = b(src)
                For i = 0 To 7
                    If ((flags << i) And &H80) = 0 Then
                        src -= 1
                        dst -= 1
                        b(dst) = b(src)
                    Else
                        src -= 2
                        Dim distance = ((b(src + 1) And &HF) << 8 Or b(src)) + 3
                        For j = 1 To (b(src + 1) >> 4) + 3
                            dst -= 1
                            b(dst) = b(dst + distance)
                        Next
                    End If
                    If src <= last Then Exit For
                Next
            Loop
        Catch ex As IndexOutOfRangeException
            dst = -1
        End Try
        If dst <> last Then Throw New InvalidDataException(o.File & " is not BLZ-compressed")
        File.WriteAllBytes(o.Value("--compress-out"), b)
    End Sub

    ''' <summary>
    ''' Compresses backwards (as forward LZ over the reversed bytes: references of 3 to 18 bytes at
    ''' distances 3 to 0x1002), stopping where the gain is largest so that the file can be decoded in
    ''' place; what lies below that point is kept as it is.
    ''' </summary>
    Sub Compress(o As Options)
        Dim r = File.ReadAllBytes(o.File).Reverse().ToArray()
        Dim n = r.Length
        Dim s As New List(Of Byte)
        Dim seen As New Dictionary(Of Integer, List(Of Integer))
        Dim i = 0, flagAt = 0, bit = 8, bestGain = 0, bestDone = 0, bestLength = 0
        Do While i < n
            If bit = 8 Then
                flagAt = s.Count
                s.Add(0)
                bit = 0
            End If
            Dim length = 0, distance = 0
            Dim earlier As List(Of Integer) = Nothing
            If i + 3 <= n AndAlso seen.TryGetValue(Key(r, i), earlier) Then
                For k = earlier.Count - 1 To 0 Step -1
                    Dim d = i - earlier(k), l = 0
                    If d > &H1002 OrElse length = 18 Then Exit For
                    Do While d >= 3 AndAlso l < 18 AndAlso i + l < n AndAlso r(i + l - d) = r(i + l)
                        l += 1
                    Loop
                    If l > length Then
                        length = l
                        distance = d
                    End If
                Next
            End If
            If length >= 3 Then
                s(flagAt) = s(flagAt) Or CByte(&H80 >> bit)
                s.Add(CByte((length - 3) << 4 Or (distance - 3) >> 8))
                s.Add(CByte((distance - 3) And &HFF))
            Else
                length = 1
                s.Add(r(i))
            End If
            bit += 1
            For j = i To Math.Min(i + length, n - 2) - 1
                If Not seen.ContainsKey(Key(r, j)) Then seen(Key(r, j)) = New List(Of Integer)
                seen(Key(r, j)).Add(j)
            Next
            i += length
            If i - s.Count >= bestGain Then
                bestGain = i - s.Count
                bestDone = i
                bestLength = s.Count
            End If
        Loop
        ' The kept bytes, the stream (read backwards), padding to 4 bytes and the footer.
        Dim out As New List(Of Byte)(r.Skip(bestDone).Reverse())
        out.AddRange(s.Take(bestLength).Reverse())
        Dim footer = 8 + (-out.Count And 3)
        out.AddRange(Enumerable.Repeat(CByte(&HFF), footer - 8))
        out.AddRange(BitConverter.GetBytes((bestLength + footer) Or footer << 24))
        out.AddRange(BitConverter.GetBytes(CUInt((n - out.Count - 4) And &HFFFFFFFFL)))
        File.WriteAllBytes(o.Value("--compress-out"), out.ToArray())
    End Sub

    Private Function Key(r As Byte(), i As Integer) As Integer
        Return CInt(r(i)) << 16 Or CInt(r(i + 1)) << 8 Or r(i + 2)
    End Function
End Module
