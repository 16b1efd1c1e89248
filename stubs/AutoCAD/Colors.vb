' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.Colors: colour by index, nearest AutoCAD colour index of an RGB value.

Namespace Autodesk.AutoCAD.Colors

    ''' <summary>
    ''' Only three of AutoCAD's colour methods are here. ByColor (194, true colour) and the others
    ''' are absent, so a Color in this stub never carries an RGB value.
    ''' </summary>
    Public Enum ColorMethod
        ByLayer = 192
        ByBlock = 193
        ByAci = 195
    End Enum

    Public Class Color
        Public ReadOnly Property ColorMethod As ColorMethod
        Public ReadOnly Property ColorIndex As Short

        Private Sub New(method As ColorMethod, index As Short)
            ColorMethod = method
            ColorIndex = index
        End Sub

        ' Index 0 is BYBLOCK and 256 BYLAYER, whatever the method says.
        Public Shared Function FromColorIndex(method As ColorMethod, index As Short) As Color
            If method = ColorMethod.ByLayer OrElse index = 256 Then Return New Color(ColorMethod.ByLayer, 256)
            If method = ColorMethod.ByBlock OrElse index = 0 Then Return New Color(ColorMethod.ByBlock, 0)
            Return New Color(ColorMethod.ByAci, index)
        End Function

        Public Overrides Function ToString() As String
            Select Case ColorMethod
                Case ColorMethod.ByLayer : Return "BYLAYER"
                Case ColorMethod.ByBlock : Return "BYBLOCK"
                Case Else : Return ColorIndex.ToString
            End Select
        End Function
    End Class

    Public Structure EntityColor

        Private Shared AciTbl As Integer(,)

        ' The 255-colour AutoCAD palette: 1-7 plain colours, 8/9 greys, 10-249 a hue wheel of 24
        ' hues (15 degrees apart) in five shades, each full and pale, 250-255 greys.
        Private Shared Function Palette() As Integer(,)
            If AciTbl IsNot Nothing Then Return AciTbl
            Dim T(255, 2) As Integer
            Dim Bas As Integer(,) = {{0, 0, 0}, {255, 0, 0}, {255, 255, 0}, {0, 255, 0}, {0, 255, 255}, {0, 0, 255}, {255, 0, 255}, {255, 255, 255}, {128, 128, 128}, {192, 192, 192}}
            For I As Integer = 0 To 9
                For K As Integer = 0 To 2 : T(I, K) = Bas(I, K) : Next
            Next
            Dim Shd As Double() = {1.0, 0.65, 0.5, 0.3, 0.15}
            For I As Integer = 10 To 249
                Dim Hue As Double = ((I \ 10) - 1) * 15.0
                Dim Rgb As Double() = HueRgb(Hue)
                Dim V As Double = Shd((I Mod 10) \ 2)
                Dim Pal As Boolean = (I Mod 2 = 1)
                For K As Integer = 0 To 2
                    Dim C As Double = If(Pal, 0.5 + Rgb(K) * 0.5, Rgb(K))
                    T(I, K) = CInt(Math.Round(C * V * 255))
                Next
            Next
            Dim Gry As Integer() = {51, 91, 132, 173, 214, 255}
            For I As Integer = 250 To 255
                For K As Integer = 0 To 2 : T(I, K) = Gry(I - 250) : Next
            Next
            AciTbl = T
            Return T
        End Function

        Private Shared Function HueRgb(hue As Double) As Double()
            Dim H As Double = hue / 60.0
            Dim X As Double = 1 - Math.Abs((H Mod 2) - 1)
            Select Case CInt(Math.Floor(H))
                Case 0 : Return {1, X, 0}
                Case 1 : Return {X, 1, 0}
                Case 2 : Return {0, 1, X}
                Case 3 : Return {0, X, 1}
                Case 4 : Return {X, 0, 1}
                Case Else : Return {1, 0, X}
            End Select
        End Function

        ' Nearest index by RGB distance; black gives 7 (drawn black on a light background).
        Public Shared Function LookUpAci(red As Byte, green As Byte, blue As Byte) As Short
            If red = 0 AndAlso green = 0 AndAlso blue = 0 Then Return 7
            Dim T As Integer(,) = Palette()
            Dim Bst As Short = 7, BstDst As Long = Long.MaxValue
            For I As Short = 1 To 255
                Dim Dst As Long = CLng(T(I, 0) - red) ^ 2 + CLng(T(I, 1) - green) ^ 2 + CLng(T(I, 2) - blue) ^ 2
                If Dst < BstDst Then BstDst = Dst : Bst = I
            Next
            Return Bst
        End Function
    End Structure

End Namespace
