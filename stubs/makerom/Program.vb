' Stand-in for the outside makerom that MileTra drives (see ../shared/STANDINS.md for the layouts).
Module Program
    Function Main(args As String()) As Integer
        Dim output As String = Nothing, format As String = Nothing
        Dim contents As New List(Of (File As String, Index As Integer, Id As Long))
        Dim version As Integer = 0
        Try
            Dim i = 0
            Do While i < args.Length
                Dim a = args(i)
                Select Case a
                    Case "-ignoresign"
                    Case "-f", "-o", "-target", "-content", "-ver", "-major", "-minor", "-micro"
                        If i + 1 >= args.Length Then Throw New Exception("option " & a & " takes a value")
                        i += 1
                        Dim v = args(i)
                        Select Case a
                            Case "-f" : format = v
                            Case "-o" : output = v
                            Case "-content"
                                Dim p = v.Split(":"c)
                                If p.Length <> 3 Then Throw New Exception("bad content '" & v & "', use <file>:<index>:<id>")
                                contents.Add((p(0), Number(p(1), &HFFFF), Number(p(2), &HFFFFFFFFL)))
                            Case "-ver" : version = CInt(Number(v, &HFFFF))
                            Case "-major" : version = version And &H3FF Or CInt(Number(v, 63)) << 10
                            Case "-minor" : version = version And &HFC0F Or CInt(Number(v, 63)) << 4
                            Case "-micro" : version = version And &HFFF0 Or CInt(Number(v, 15))
                        End Select
                    Case Else
                        ' Any other option fails here, though makerom takes many more, such as
                        ' -rsf.
                        Throw New Exception("unknown option '" & a & "'")
                End Select
                i += 1
            Loop
            ' Only CIA output is built, while makerom also builds CXI, CFA and CCI.
            If format <> "cia" Then Throw New Exception("only -f cia is supported")
            If output Is Nothing Then Throw New Exception("no output file (-o)")
            If contents.Count = 0 Then Throw New Exception("no content (-content)")
            Dim datas = contents.Select(Function(c) IO.File.ReadAllBytes(c.File)).ToList()
            IO.File.WriteAllBytes(output, Cia.Build(contents.Select(Function(c) (c.Index, c.Id)).ToList(), datas, version))
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("[MAKEROM ERROR] " & ex.Message)
            Return 1
        End Try
    End Function

    Function Number(text As String, max As Long) As Long
        Dim v As Long
        If Not Long.TryParse(text, v) OrElse v < 0 OrElse v > max Then Throw New Exception("'" & text & "' is not a number from 0 to " & max)
        Return v
    End Function
End Module
