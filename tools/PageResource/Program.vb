Imports System.IO
Imports System.Text

''' <summary>
''' Builds the string resource of ~/PharmacyStore/QuotationLinking.aspx. Each file of the slice
''' folder is named OFFSET-SIZE.txt and holds the real text of one slice and a final line break.
''' Line breaks become CRLF, spaces are padded after the slice's first line break up to its size,
''' the slices are joined in offset order, checked against the resource's size and written as a
''' .res file: an empty entry, then type 10, name 101, language 0.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        Dim slices = Directory.GetFiles(args(0), "*.txt").
            Select(Function(f) New With {.File = f, .Parts = Path.GetFileNameWithoutExtension(f).Split("-"c)}).
            Select(Function(s) New With {s.File, .Offset = CInt(s.Parts(0)), .Size = CInt(s.Parts(1))}).
            OrderBy(Function(s) s.Offset).ToList()
        Dim data As New MemoryStream
        For Each slice In slices
            If slice.Offset <> data.Length Then Return Fail($"no slice at offset {data.Length}")
            ' The file's own final line break is not part of the slice.
            Dim text = File.ReadAllText(slice.File).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            If text.EndsWith(vbCrLf) Then text = text.Substring(0, text.Length - 2)
            Dim bytes = Encoding.UTF8.GetByteCount(text)
            If bytes > slice.Size Then Return Fail($"{slice.File} is {bytes - slice.Size} bytes too long")
            Dim lineBreak = text.IndexOf(vbCrLf)
            If lineBreak < 0 Then Return Fail($"{slice.File} has no line break to pad after")
            text = text.Insert(lineBreak + 2, New String(" "c, slice.Size - bytes))
            Dim encoded = Encoding.UTF8.GetBytes(text)
            data.Write(encoded, 0, encoded.Length)
        Next
        If data.Length <> CInt(args(2)) Then Return Fail($"the slices end at {data.Length}, not at {args(2)}")
        Using output As New BinaryWriter(File.Create(args(1)))
            WriteEntry(output, 0, 0, Array.Empty(Of Byte)())
            WriteEntry(output, 10, 101, data.ToArray())
        End Using
        Return 0
    End Function

    Private Function Fail(message As String) As Integer
        Console.Error.WriteLine("error: page resource: " & message)
        Return 1
    End Function

    Private Sub WriteEntry(output As BinaryWriter, type As UShort, name As UShort, data As Byte())
        output.Write(data.Length)
        output.Write(32)
        output.Write(&HFFFFUS) : output.Write(type)
        output.Write(&HFFFFUS) : output.Write(name)
        output.Write(0) ' data version
        output.Write(If(type = 0, 0US, &H30US)) ' memory flags
        output.Write(0US) ' language
        output.Write(0) ' version
        output.Write(0) ' characteristics
        output.Write(data)
        output.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {}) ' padding to a 4-byte boundary
    End Sub
End Module
