' Stand-in for the outside command-line converter dsk2nib, which can't be had here.
' Its one argument is a DOS 3.3 order .dsk image; it writes the nibble image (.nib) beside it.
Module Program

    ' Physical sector p of a track carries this .dsk sector.
    ReadOnly DskSector() As Integer = {0, 7, 14, 6, 13, 5, 12, 4, 11, 3, 10, 2, 9, 1, 8, 15}
    ' The 64 disk bytes of the 6-and-2 encoding.
    ReadOnly DiskBytes() As Integer = {
        &H96, &H97, &H9A, &H9B, &H9D, &H9E, &H9F, &HA6, &HA7, &HAB, &HAC, &HAD, &HAE, &HAF, &HB2, &HB3,
        &HB4, &HB5, &HB6, &HB7, &HB9, &HBA, &HBB, &HBC, &HBD, &HBE, &HBF, &HCB, &HCD, &HCE, &HCF, &HD3,
        &HD6, &HD7, &HD9, &HDA, &HDB, &HDC, &HDD, &HDE, &HDF, &HE5, &HE6, &HE7, &HE9, &HEA, &HEB, &HEC,
        &HED, &HEE, &HEF, &HF2, &HF3, &HF4, &HF5, &HF6, &HF7, &HF9, &HFA, &HFB, &HFC, &HFD, &HFE, &HFF}
    Const TrackLength As Integer = 6656
    Dim Nib As New List(Of Byte)

    Sub Put(ParamArray Values() As Integer)
        For Each Value In Values
            Nib.Add(CByte(Value))
        Next
    End Sub

    Sub Sync(Count As Integer)
        For i = 1 To Count
            Put(&HFF)
        Next
    End Sub

    Function Main(Args() As String) As Integer
        Dim Dsk() As Byte = IO.File.ReadAllBytes(Args(0))
        If Dsk.Length <> 35 * 16 * 256 Then
            Console.Error.WriteLine("Not a 143,360-byte .dsk image: " & Args(0))
            Return 1
        End If
        For Track = 0 To 34
            For Sector = 0 To 15
                Sync(40)
                Put(&HD5, &HAA, &H96)
                For Each Value In {254, Track, Sector, 254 Xor Track Xor Sector}
                    Put((Value >> 1) Or &HAA, Value Or &HAA)
                Next
                Put(&HDE, &HAA, &HEB)
                Sync(6)
                Put(&HD5, &HAA, &HAD)
                Dim Offset As Integer = (Track * 16 + DskSector(Sector)) * 256
                Dim Values(341) As Integer
                For i = 0 To 255
                    Dim B As Integer = Dsk(Offset + i)
                    Values(i Mod 86) = Values(i Mod 86) Or ((((B And 1) << 1) Or ((B And 2) >> 1)) << (2 * (i \ 86)))
                    Values(86 + i) = B >> 2
                Next
                Dim Last As Integer = 0
                For Each Value In Values
                    Put(DiskBytes(Value Xor Last))
                    Last = Value
                Next
                Put(DiskBytes(Last), &HDE, &HAA, &HEB)
            Next
            Sync((Track + 1) * TrackLength - Nib.Count)
        Next
        IO.File.WriteAllBytes(IO.Path.ChangeExtension(Args(0), ".nib"), Nib.ToArray())
        Return 0
    End Function
End Module
