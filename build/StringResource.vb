''' <summary>
''' Writes a Win32 .res file whose resource of type 101, name 101 holds Offset filler bytes and
''' then the bytes of the source file, where the compiled pages read their text by offset.
''' Usage: StringResource source offset output
''' </summary>
Module StringResource

    Sub Main(ByVal args As String())
        Dim text As Byte() = IO.File.ReadAllBytes(args(0))
        Dim offset As Integer = CInt(args(1))
        Dim data(offset + text.Length - 1) As Byte
        For i As Integer = 0 To offset - 1
            data(i) = 32
        Next
        text.CopyTo(data, offset)
        Using w As New IO.BinaryWriter(IO.File.Create(args(2)))
            ' An empty entry, then the resource. Each entry: data size, header size, type and name
            ' as ordinals, data version, memory flags, language, version, characteristics, then
            ' the data padded to 4 bytes.
            For Each entry As Byte() In {New Byte() {}, data}
                Dim id As Short = If(entry.Length = 0, 0S, 101S)
                w.Write(entry.Length) : w.Write(32)
                w.Write(-1S) : w.Write(id) : w.Write(-1S) : w.Write(id)
                w.Write(0) : w.Write(If(id = 0, 0S, &H30S)) : w.Write(0S) : w.Write(0) : w.Write(0)
                w.Write(entry)
                w.Write(New Byte((4 - entry.Length Mod 4) Mod 4 - 1) {})
            Next
        End Using
    End Sub

End Module
