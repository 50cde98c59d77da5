' Stand-in 3dstool part: LZ11 ("lzex") decompression and a plain greedy LZ11 compressor.
Module Lz11
    Sub Decompress(o As Options)
        Dim d = IO.File.ReadAllBytes(o.File)
        If d.Length < 4 OrElse d(0) <> &H11 Then Throw New Exception("not LZ11 data: " & o.File)
        Dim size = d(1) Or CInt(d(2)) << 8 Or CInt(d(3)) << 16
        Dim out As New List(Of Byte)(size)
        Dim i = 4
        Try
            Do While out.Count < size
                Dim flags = d(i)
                i += 1
                For bit = 7 To 0 Step -1
                    If out.Count >= size Then Exit For
                    If (flags >> bit And 1) = 0 Then
                        out.Add(d(i))
                        i += 1
                        Continue For
                    End If
                    ' The top nibble picks the form: 0 = 3 bytes (length 0x11..), 1 = 4 bytes
                    ' (length 0x111..), otherwise 2 bytes (length 1 + nibble).
                    Dim length, back As Integer
                    Select Case d(i) >> 4
                        Case 0
                            length = ((d(i) And &HF) << 4 Or d(i + 1) >> 4) + &H11
                            back = ((d(i + 1) And &HF) << 8 Or d(i + 2)) + 1
                            i += 3
                        Case 1
                            length = ((d(i) And &HF) << 12 Or CInt(d(i + 1)) << 4 Or d(i + 2) >> 4) + &H111
                            back = ((d(i + 2) And &HF) << 8 Or d(i + 3)) + 1
                            i += 4
                        Case Else
                            length = (d(i) >> 4) + 1
                            back = ((d(i) And &HF) << 8 Or d(i + 1)) + 1
                            i += 2
                    End Select
                    If back > out.Count Then Throw New Exception("back reference before the start at 0x" & Hex(i))
                    For k = 1 To length
                        out.Add(out(out.Count - back))
                    Next
                Next
            Loop
        Catch ex As IndexOutOfRangeException
            Throw New Exception("LZ11 data ends early: " & o.File)
        End Try
        Save(o, out.Take(size).ToArray())
    End Sub

    ''' <summary>Greedy: at each place the longest earlier match (within 0x1000 back, at least 3 long), else a literal.</summary>
    Sub Compress(o As Options)
        Dim d = IO.File.ReadAllBytes(o.File)
        If d.Length > &HFFFFFF Then Throw New Exception("too large for LZ11: " & o.File)
        Dim out As New List(Of Byte) From {&H11, CByte(d.Length And &HFF), CByte(d.Length >> 8 And &HFF), CByte(d.Length >> 16)}
        Dim flagAt = 0, bit = -1, i = 0
        Do While i < d.Length
            If bit < 0 Then
                flagAt = out.Count
                out.Add(0)
                bit = 7
            End If
            Dim best = 0, back = 0
            For j = Math.Max(0, i - &H1000) To i - 1
                Dim n = 0
                Do While i + n < d.Length AndAlso n < &H10110 AndAlso d(j + n) = d(i + n)
                    n += 1
                Loop
                If n > best Then best = n : back = i - j
            Next
            If best < 3 Then
                out.Add(d(i))
                i += 1
            Else
                out(flagAt) = CByte(out(flagAt) Or 1 << bit)
                Dim b = back - 1
                If best <= &H10 Then
                    out.AddRange({CByte((best - 1) << 4 Or b >> 8), CByte(b And &HFF)})
                ElseIf best <= &H110 Then
                    Dim l = best - &H11
                    out.AddRange({CByte(l >> 4), CByte((l And &HF) << 4 Or b >> 8), CByte(b And &HFF)})
                Else
                    Dim l = best - &H111
                    out.AddRange({CByte(&H10 Or l >> 12), CByte(l >> 4 And &HFF), CByte((l And &HF) << 4 Or b >> 8), CByte(b And &HFF)})
                End If
                i += best
            End If
            bit -= 1
        Loop
        Save(o, out.ToArray())
    End Sub

    Private Sub Save(o As Options, data As Byte())
        Dim target = If(o.Value("--compress-out"), o.File)
        IO.File.WriteAllBytes(target, data)
        o.Say("save: " & target)
    End Sub
End Module
