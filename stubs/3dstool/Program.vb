' Stand-in for the outside 3dstool that MileTra drives (see ../shared/STANDINS.md for the layouts).
' It does the real work on the plain layouts and encrypts nothing. Failures print "ERROR: <what>"
' on stdout and exit 1; verbose runs print one line per item handled.
Module Program
    Function Main(args As String()) As Integer
        Dim o As New Options(args)
        Try
            Select Case o.Action & " " & o.Type
                Case "x cxi" : Ncch.Extract(o)
                Case "c cxi" : Ncch.Create(o)
                Case "x exefs" : ExeFs.Extract(o)
                Case "c exefs" : ExeFs.Create(o)
                Case "x romfs" : RomFs.Extract(o)
                Case "c romfs" : RomFs.Create(o)
                Case "u blz" : Blz.Decompress(o)
                Case "z blz" : Blz.Compress(o)
                Case "x cci" : Cci.Extract(o)
                Case "c cci" : Cci.Create(o)
                Case "x banner" : Banner.Extract(o)
                Case "c banner" : Banner.Create(o)
                Case "u lzex" : Lz11.Decompress(o)
                Case "z lzex" : Lz11.Compress(o)
                Case "patch " : Patch.Apply(o)
                Case Else
                    Console.WriteLine("3dstool stand-in: usage: 3dstool -xvtf|-cvtf <type> <file> [options] | -uf|-zf <file> --compress-type blz|lzex --compress-out <file> | --patch -vf <file> --patch-file <file>")
                    Return 1
            End Select
            Return 0
        Catch ex As Exception
            Console.WriteLine("ERROR: " & ex.Message)
            Return 1
        End Try
    End Function
End Module

''' <summary>
''' One call's words: the action letter (x, c, u, z or "patch"), the type after t (or the
''' --compress-type), the file after f, and each option: --name value, -N value for partition N,
''' and the flags that take no value.
''' </summary>
Public Class Options
    Private Shared ReadOnly Flags As String() = {"--not-pad", "--not-update-romfs-hash", "--not-update-exefs-hash", "--not-encrypt"}
    Public Action As String = ""
    Public Type As String = ""
    Public File As String = ""
    Public Verbose As Boolean
    Public ReadOnly Values As New Dictionary(Of String, String)
    ''' <summary>The -N options in the order given.</summary>
    Public ReadOnly Partitions As New List(Of KeyValuePair(Of Integer, String))

    Public Sub New(args As String())
        Dim i = 0
        Do While i < args.Length
            Dim a = args(i)
            If a = "--patch" Then
                Action = "patch"
            ElseIf Flags.Contains(a) Then
                Values(a) = ""
            ElseIf a.StartsWith("--") AndAlso i + 1 < args.Length Then
                i += 1
                Values(a) = args(i)
                If a = "--compress-type" Then Type = args(i)
            ElseIf a.Length = 2 AndAlso Char.IsDigit(a(1)) AndAlso i + 1 < args.Length Then
                i += 1
                Partitions.Add(New KeyValuePair(Of Integer, String)(Val(a(1)), args(i)))
            ElseIf a.StartsWith("-") Then
                For Each c In a.Substring(1)
                    Select Case c
                        Case "x"c, "c"c, "u"c, "z"c : Action = c
                        Case "v"c : Verbose = True
                        Case "t"c : i += 1 : Type = args(i)
                        Case "f"c : i += 1 : File = args(i)
                    End Select
                Next
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>The value of an option, or Nothing when it was not given.</summary>
    Public Function Value(name As String) As String
        Dim v As String = Nothing
        Values.TryGetValue(name, v)
        Return v
    End Function

    ''' <summary>Prints one line for an item handled, on a verbose run.</summary>
    Public Sub Say(line As String)
        If Verbose Then Console.WriteLine(line)
    End Sub
End Class
