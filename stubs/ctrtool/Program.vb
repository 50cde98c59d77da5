' Stand-in for the outside ctrtool that MileTra drives (see ../shared/STANDINS.md for the layouts).
Module Program
    Function Main(args As String()) As Integer
        Dim opts As New Dictionary(Of String, String)
        Dim file As String = Nothing
        For Each a In args
            If a.StartsWith("--") Then
                Dim eq = a.IndexOf("="c)
                If eq < 0 Then opts(a.Substring(2)) = "" Else opts(a.Substring(2, eq - 2)) = a.Substring(eq + 1)
            Else
                file = a
            End If
        Next
        Dim data As Byte()
        Try
            data = IO.File.ReadAllBytes(file)
        Catch ex As Exception
            Console.Error.WriteLine("error: could not open input file!")
            Return 1
        End Try
        Try
            ' The type comes from the magic alone; an --intype option, which ctrtool honours, is
            ' stored in opts but never read.
            Select Case Bin.Kind(data)
                Case "NCSD" : Info.Ncsd(data)
                Case "NCCH"
                    If opts.ContainsKey("listromfs") Then Info.ListRomFs(data) Else Info.Ncch(data, 0)
                Case "FIRM"
                    If opts.ContainsKey("firmdir") Then Firm.Extract(data, opts("firmdir")) Else Info.Firm(data)
                Case "CIA"
                    If opts.Keys.Any(Function(k) k <> "listromfs") Then Cia.Extract(data, opts) Else Info.Cia(data)
                Case Else
                    Console.WriteLine("Unknown file")
                    Return 1
            End Select
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("error: " & ex.Message)
            Return 1
        End Try
    End Function
End Module

''' <summary>Reading numbers and telling the formats apart.</summary>
Module Bin
    Function U16(d As Byte(), o As Long) As Integer
        Return BitConverter.ToUInt16(d, CInt(o))
    End Function
    Function U32(d As Byte(), o As Long) As Long
        Return BitConverter.ToUInt32(d, CInt(o))
    End Function
    Function U64(d As Byte(), o As Long) As Long
        Return BitConverter.ToInt64(d, CInt(o))
    End Function
    ''' <summary>Big-endian number of n bytes at o.</summary>
    Function BE(d As Byte(), o As Long, n As Integer) As Long
        Dim v As Long = 0
        For i = 0 To n - 1
            v = (v << 8) Or d(CInt(o) + i)
        Next
        Return v
    End Function
    Function Magic(d As Byte(), o As Integer) As String
        If d.Length < o + 4 Then Return ""
        Return Encoding.ASCII.GetString(d, o, 4)
    End Function
    Function Kind(d As Byte()) As String
        If Magic(d, 0) = "FIRM" Then Return "FIRM"
        If Magic(d, &H100) = "NCSD" Or Magic(d, &H100) = "NCCH" Then Return Magic(d, &H100)
        If d.Length >= &H2020 AndAlso U32(d, 0) = &H2020 Then Return "CIA"
        Return ""
    End Function
    Function Hex(b As Byte(), o As Long, n As Integer) As String
        Return BitConverter.ToString(b, CInt(o), n).Replace("-", "")
    End Function
    Function Sha(d As Byte(), o As Long, n As Long) As Byte()
        Using s = Security.Cryptography.SHA256.Create()
            Return s.ComputeHash(d, CInt(o), CInt(n))
        End Using
    End Function
    Function Align(v As Long, a As Long) As Long
        Return ((v + a - 1) \ a) * a
    End Function
    Function Slice(d As Byte(), o As Long, n As Long) As Byte()
        Dim r(CInt(n) - 1) As Byte
        Array.Copy(d, o, r, 0, n)
        Return r
    End Function
End Module
