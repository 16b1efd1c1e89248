' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' The Windows metafile that AcadDocument.Export("WMF") writes: a placeable header with the
' texts' bounding box, then per MText a font of its height and its lines as TEXTOUT records.

Imports System.IO
Imports System.Text
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.AutoCAD.ApplicationServices

    Friend Module WmfWriter

        Friend Sub Write(fileName As String, txts As List(Of MText))
            Dim MinX As Double = 0, MinY As Double = 0, MaxX As Double = 1, MaxY As Double = 1
            If txts.Count > 0 Then
                Dim Exts = txts.Select(Function(t) t.GeometricExtents).ToList
                MinX = Exts.Min(Function(e) e.MinPoint.X) : MinY = Exts.Min(Function(e) e.MinPoint.Y)
                MaxX = Exts.Max(Function(e) e.MaxPoint.X) : MaxY = Exts.Max(Function(e) e.MaxPoint.Y)
            End If
            ' Logical units per drawing unit, keeping coordinates in 16 bits.
            Dim Fac As Double = Math.Min(100, 30000 / Math.Max(MaxX - MinX, MaxY - MinY))
            Dim Wdt As Short = CShort(Math.Ceiling((MaxX - MinX) * Fac)), Hgt As Short = CShort(Math.Ceiling((MaxY - MinY) * Fac))

            Dim Recs As New List(Of Short())
            Recs.Add({&H103, 8})                              ' SETMAPMODE anisotropic
            Recs.Add({&H20B, 0, 0})                           ' SETWINDOWORG
            Recs.Add({&H20C, Hgt, Wdt})                       ' SETWINDOWEXT
            Recs.Add({&H102, 1})                              ' SETBKMODE transparent
            Recs.Add({&H12E, 0})                              ' SETTEXTALIGN top left
            Dim Enc As Encoding = Encoding.GetEncoding(28591)
            For Each Txt In txts
                Dim Fnt As New List(Of Short) From {&H2FB, CShort(-Txt.TextHeight * Fac), 0, 0, 0, 400, 0, 0, 0, 0}
                Fnt.AddRange(Words(Enc.GetBytes("Arial" & ChrW(0))))
                Recs.Add(Fnt.ToArray)                         ' CREATEFONTINDIRECT
                Recs.Add({&H12D, 0})                          ' SELECTOBJECT
                ' The MText's Location is taken as the top left of its first line, and its
                ' rotation and attachment point are ignored, whereas AutoCAD draws the text where
                ' and as the drawing shows it.
                Dim Y As Double = Txt.Location.Y
                ' Lines break only at explicit line breaks and are spaced a fixed 1.667 heights
                ' apart; AutoCAD also wraps at the MText's width and uses its own line spacing.
                For Each Lin In Txt.Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                    Dim Byt As Byte() = Enc.GetBytes(Lin)
                    Dim Rec As New List(Of Short) From {&H521, CShort(Byt.Length)}
                    Rec.AddRange(Words(Byt))
                    Rec.Add(CShort((MaxY - Y) * Fac))
                    Rec.Add(CShort((Txt.Location.X - MinX) * Fac))
                    Recs.Add(Rec.ToArray)                     ' TEXTOUT
                    Y -= Txt.TextHeight * 1.667
                Next
                Recs.Add({&H1F0, 0})                          ' DELETEOBJECT
            Next
            Recs.Add({0})                                     ' EOF

            Using W As New BinaryWriter(File.Create(fileName))
                Dim Hdr As Short() = {CShort(&HCDD7 - &H10000), CShort(&H9AC6 - &H10000), 0, 0, 0, Wdt, Hgt, CShort(Math.Min(32767, Math.Round(25.4 * Fac))), 0, 0}
                Dim Sum As Short = 0
                For Each V In Hdr : Sum = Sum Xor V : W.Write(V) : Next
                W.Write(Sum)
                Dim Tot As Integer = 9 + Recs.Sum(Function(r) r.Length + 2)
                W.Write(CShort(1)) : W.Write(CShort(9)) : W.Write(CShort(&H300))
                W.Write(Tot)
                W.Write(CShort(1))
                W.Write(Recs.Max(Function(r) r.Length + 2))
                W.Write(CShort(0))
                For Each R In Recs
                    W.Write(R.Length + 2)
                    For Each V In R : W.Write(V) : Next
                Next
            End Using
        End Sub

        ' Bytes as 16-bit words, padded to an even count.
        Private Function Words(byt As Byte()) As Short()
            Dim Res((byt.Length + 1) \ 2 - 1) As Short
            For I As Integer = 0 To byt.Length - 1
                Res(I \ 2) = Res(I \ 2) Or CShort(If(I Mod 2 = 0, byt(I), CInt(byt(I)) << 8) - If(I Mod 2 = 1 AndAlso byt(I) >= 128, 65536, 0))
            Next
            Return Res
        End Function
    End Module

End Namespace
