Imports System.IO

''' <summary>
''' Writes a compiled .res file holding one Win32 resource, id 101 of type 0xEBB, whose data is the
''' given markup text: the string resource that ASP.ns_bedshifting_aspx reads by offset and length.
''' Usage: PackMarkup markup.html out.res
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        Dim data As Byte() = File.ReadAllBytes(args(0))
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(args(1))))
        Using w As New BinaryWriter(File.Create(args(1)))
            ' A .res file starts with one empty entry, then the entry for the text.
            For Each entry As Byte() In New Byte()() {New Byte() {}, data}
                Dim named As Boolean = entry Is data
                w.Write(CUInt(entry.Length))                 ' DataSize
                w.Write(32UI)                                ' HeaderSize
                w.Write(&HFFFFUS)
                w.Write(CUShort(If(named, &HEBB, 0)))        ' type
                w.Write(&HFFFFUS)
                w.Write(CUShort(If(named, 101, 0)))          ' name
                w.Write(0UI)                                 ' DataVersion
                w.Write(CUShort(If(named, &H30, 0)))         ' MemoryFlags
                w.Write(CUShort(0))                          ' LanguageId
                w.Write(0UI)                                 ' Version
                w.Write(0UI)                                 ' Characteristics
                w.Write(entry)
                w.Write(New Byte((4 - entry.Length Mod 4) Mod 4 - 1) {})
            Next
        End Using
        Return 0
    End Function
End Module
