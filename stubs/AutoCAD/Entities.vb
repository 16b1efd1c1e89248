' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.DatabaseServices entities: block reference, MText, table, raster image.

Imports System.Globalization
Imports System.Text
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports AcEx = Autodesk.AutoCAD.Runtime.Exception
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

    ''' <summary>
    ''' Imitates AutoCAD's entity classes for block references and multiline text. Each entity keeps
    ''' its layer name and colour and estimates its own extents. It applies transforms only as a
    ''' move, a uniform scale and, for blocks, a turn. It writes and reads itself as key–value pairs
    ''' through Filer. MText also turns the RTF of a RichTextBox line into MText format codes and
    ''' strips those codes back to plain text.
    ''' </summary>
    Public Enum RowType
        DataRow = 1
        TitleRow = 2
        HeaderRow = 4
    End Enum

    Public Enum CellAlignment
        TopLeft = 1
        TopCenter = 2
        TopRight = 3
        MiddleLeft = 4
        MiddleCenter = 5
        MiddleRight = 6
        BottomLeft = 7
        BottomCenter = 8
        BottomRight = 9
    End Enum

#Region "Entity"
    Public MustInherit Class Entity
        Inherits DBObject

        Friend LayNam As String = "0"
        Public Property Color As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)

        ' The DXF name SelectAll filters on and LIST shows.
        Friend MustOverride ReadOnly Property DxfName As String

        Public Property ColorIndex As Integer
            Get
                Return Color.ColorIndex
            End Get
            Set(value As Integer)
                Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(value))
            End Set
        End Property
        Public Property Layer As String
            Get
                Return LayNam
            End Get
            Set(value As String)
                LayNam = value
            End Set
        End Property
        Public Property LayerId As ObjectId
            Get
                Dim Dbs As Database = If(Db, HostApplicationServices.WorkingDatabase)
                Return CType(Dbs.LayerTableId.GetObject(OpenMode.ForRead), LayerTable)(LayNam)
            End Get
            Set(value As ObjectId)
                LayNam = CType(value.GetObject(OpenMode.ForRead), LayerTableRecord).Name
            End Set
        End Property
        ''' <summary>
        ''' Always identity in this stub, unlike AutoCAD, which derives the ECS from the entity's
        ''' normal, so it is identity only for entities whose normal is the Z axis.
        ''' </summary>
        Public ReadOnly Property Ecs As Matrix3d
            Get
                Return Matrix3d.Identity
            End Get
        End Property
        Public MustOverride ReadOnly Property GeometricExtents As Extents3d
        Public MustOverride Sub TransformBy(transform As Matrix3d)

        ' Layer "0" and the drawing's current colour.
        Public Sub SetDatabaseDefaults()
            LayNam = "0"
            Dim Dbs As Database = If(Db, HostApplicationServices.WorkingDatabase)
            If Dbs IsNot Nothing Then Color = Dbs.Cecolor
        End Sub

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("layer", LayNam)
            F.Put("color", Filer.ColStr(Color))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "layer" : LayNam = value
                Case "color" : Color = Filer.StrCol(value)
                Case Else : MyBase.LoadFrom(key, value)
            End Select
        End Sub
    End Class
#End Region

#Region "BlockReference"
    Public Class BlockReference
        Inherits Entity

        Friend BtrId As ObjectId
        Public Property Position As Point3d
        Public Property ScaleFactors As New Scale3d(1)
        Public Property Rotation As Double

        Friend Sub New()
        End Sub
        Public Sub New(position As Point3d, blockTableRecord As ObjectId)
            Me.Position = position
            BtrId = blockTableRecord
        End Sub

        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "INSERT"
            End Get
        End Property
        Public ReadOnly Property BlockTableRecord As ObjectId
            Get
                Return BtrId
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return CType(BtrId.GetObject(OpenMode.ForRead), BlockTableRecord).Name
            End Get
        End Property

        ' Position, scale and rotation as one matrix.
        Friend Function BlockTransform() As Matrix3d
            Return Matrix3d.Displacement(Position - Point3d.Origin).PostMultiplyBy(RotZ(Rotation)).PostMultiplyBy(ScaleM(ScaleFactors))
        End Function

        ' The definition's entities' extents, transformed by position, scale and rotation.
        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim Pts As New List(Of Point3d)
                Dim Xfm As Matrix3d = BlockTransform()
                For Each Ent In CType(BtrId.GetObject(OpenMode.ForRead), BlockTableRecord).Entities
                    Dim Ext As Extents3d = Ent.GeometricExtents
                    ' Only the four XY corners of each extent, at its minimum Z, are transformed,
                    ' so depth is lost, unlike AutoCAD's full three-dimensional extents.
                    For Each X In {Ext.MinPoint.X, Ext.MaxPoint.X}
                        For Each Y In {Ext.MinPoint.Y, Ext.MaxPoint.Y}
                            Pts.Add(New Point3d(X, Y, Ext.MinPoint.Z).TransformBy(Xfm))
                        Next
                    Next
                Next
                If Pts.Count = 0 Then Throw New AcEx(ErrorStatus.InvalidExtents)
                Return Extents3d.Around(Pts)
            End Get
        End Property

        ' Moves the position; the x-axis's length change scales, its turn rotates.
        Public Overrides Sub TransformBy(transform As Matrix3d)
            Dim XAx As Vector3d = New Vector3d(1, 0, 0).TransformBy(transform)
            Position = Position.TransformBy(transform)
            Dim Fac As Double = XAx.Length
            ScaleFactors = New Scale3d(ScaleFactors.X * Fac, ScaleFactors.Y * Fac, ScaleFactors.Z * Fac)
            Rotation += Math.Atan2(XAx.Y, XAx.X)
        End Sub

        Friend Shared Function RotZ(ang As Double) As Matrix3d
            Dim C As Double = Math.Cos(ang), S As Double = Math.Sin(ang)
            Return Matrix3d.FromCells({{C, -S, 0, 0}, {S, C, 0, 0}, {0, 0, 1, 0}, {0, 0, 0, 1}})
        End Function
        Friend Shared Function ScaleM(s As Scale3d) As Matrix3d
            Return Matrix3d.FromCells({{s.X, 0, 0, 0}, {0, s.Y, 0, 0}, {0, 0, s.Z, 0}, {0, 0, 0, 1}})
        End Function

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("block", BtrId.Hnd)
            F.Put("pos", Filer.PntStr(Position))
            F.Put("scale", Filer.PntStr(New Point3d(ScaleFactors.X, ScaleFactors.Y, ScaleFactors.Z)))
            F.Put("rot", Rotation.ToString("R", CultureInfo.InvariantCulture))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "block" : BtrId = New ObjectId(Db, CLng(value))
                Case "pos" : Position = Filer.StrPnt(value)
                Case "scale"
                    Dim P As Point3d = Filer.StrPnt(value)
                    ScaleFactors = New Scale3d(P.X, P.Y, P.Z)
                Case "rot" : Rotation = Filer.Num(value)
                Case Else : MyBase.LoadFrom(key, value)
            End Select
        End Sub
    End Class
#End Region

#Region "MText"
    Public Class MText
        Inherits Entity

        Public Property Contents As String = ""
        Public Property TextHeight As Double = 2.5
        Public Property Width As Double
        Public Property Location As Point3d
        Public Property TextStyleId As ObjectId

        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "MTEXT"
            End Get
        End Property

        ' The contents without formatting codes; "\P" becomes a line break.
        Public ReadOnly Property Text As String
            Get
                Return PlainText(Contents)
            End Get
        End Property

        ' Lines: each paragraph (split on "\P") wraps at Width, a character taken as 0.7 of the
        ' text height. Height: the first line is one text height, each further line adds the
        ' line spacing of 1.667 text heights.
        Public ReadOnly Property ActualHeight As Double
            Get
                ' This is an estimate from character counts, unlike AutoCAD, which measures the
                ' laid-out text with its font. For example, 40 characters at height 2.5 in width
                ' 35 wrap to ceil(40*2.5*0.7/35) = 2 lines, giving a height of 2.5 + 2.5*1.667 ≈
                ' 6.67.
                Dim Lns As Integer = LineCount(Text, TextHeight, Width)
                Return TextHeight + (Lns - 1) * TextHeight * 1.667
            End Get
        End Property

        Friend Shared Function LineCount(txt As String, hgt As Double, wdt As Double) As Integer
            Dim Lns As Integer = 0
            For Each Par In txt.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                Dim Wrp As Integer = 1
                If wdt > 0 Then Wrp = Math.Max(1, CInt(Math.Ceiling(Par.Length * hgt * 0.7 / wdt)))
                Lns += Wrp
            Next
            Return Lns
        End Function

        ' Top left attachment: the box from Location to the right by Width (or the longest
        ' line) and down by ActualHeight.
        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim Wdt As Double = Width
                If Wdt <= 0 Then Wdt = Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None).Max(Function(s) s.Length) * TextHeight * 0.7
                Return New Extents3d(New Point3d(Location.X, Location.Y - ActualHeight, Location.Z), New Point3d(Location.X + Wdt, Location.Y, Location.Z))
            End Get
        End Property

        ''' <summary>
        ''' This only moves the text and scales its height and width, unlike AutoCAD, which also
        ''' turns the text's direction for a rotating transform and handles mirroring.
        ''' </summary>
        Public Overrides Sub TransformBy(transform As Matrix3d)
            Dim Fac As Double = New Vector3d(1, 0, 0).TransformBy(transform).Length
            Location = Location.TransformBy(transform)
            TextHeight *= Fac
            Width *= Fac
        End Sub

        Public Sub SetContentsRtf(rtfString As String)
            Contents = RtfToMText(rtfString, TextHeight)
        End Sub

#Region "RTF and MText codes"
        ' Drops "{", "}" and the codes "\X...;" (and the toggles \L \l \O \o \K \k), turns "\P"
        ' into a line break and "\\", "\{", "\}" into their characters.
        Friend Shared Function PlainText(mtx As String) As String
            Dim Sb As New StringBuilder
            Dim I As Integer = 0
            Do While I < mtx.Length
                Dim Ch As Char = mtx(I)
                If Ch = "{"c OrElse Ch = "}"c Then
                    I += 1
                ElseIf Ch = "\"c AndAlso I + 1 < mtx.Length Then
                    Dim Cod As Char = mtx(I + 1)
                    Select Case Cod
                        Case "P"c : Sb.Append(vbLf) : I += 2
                        Case "~"c : Sb.Append(" "c) : I += 2
                        Case "\"c, "{"c, "}"c : Sb.Append(Cod) : I += 2
                        Case "L"c, "l"c, "O"c, "o"c, "K"c, "k"c : I += 2
                        Case Else
                            Dim Sem As Integer = mtx.IndexOf(";"c, I)
                            I = If(Sem < 0, mtx.Length, Sem + 1)
                    End Select
                Else
                    Sb.Append(Ch)
                    I += 1
                End If
            Loop
            Return Sb.ToString
        End Function

        ' Reads the RTF of one line (as RichTextBox.SelectedRtf gives it) into MText codes:
        ' "\pxi<first>,l<left>;" when the paragraph is indented, then per run of one font and
        ' style "{\f<font>|b<0|1>|i<0|1>|c0|p34;" with "\C<aci>;" before coloured text, the
        ' text, "}". A colour table entry without values is "auto" (Word's first entry); Mono's
        ' RichTextBox writes the colour used as entry 0. Indents go from twips to points and then into drawing units in the ratio
        ' of the text height to the paragraph's font size (a 36 pt indent of 10 pt text of
        ' height 2.5 becomes 9).
        Friend Shared Function RtfToMText(rtf As String, txtHgt As Double) As String
            Dim Fnts As New Dictionary(Of Integer, String)
            Dim Cols As New List(Of Integer())
            Dim Stk As New Stack(Of RtfState)
            Dim Cur As New RtfState
            Dim Out As New StringBuilder
            Dim Run As New StringBuilder
            Dim RunSta As RtfState = Nothing
            Dim FirstInd As Integer = 0, LeftInd As Integer = 0, ParFs As Integer = 0
            Dim Dest As String = ""      ' "fonttbl", "colortbl", "skip" or "" for text
            Dim FntNum As Integer = -1
            Dim FntNam As New StringBuilder
            Dim ColRgb As Integer() = Nothing
            Dim I As Integer = 0

            Dim Flush = Sub()
                            If Run.Length = 0 Then Return
                            Dim Fn As String = If(Fnts.ContainsKey(RunSta.F), Fnts(RunSta.F), "Arial")
                            Out.Append("{\f" & Fn & "|b" & If(RunSta.B, 1, 0) & "|i" & If(RunSta.It, 1, 0) & "|c0|p34;")
                            If RunSta.Cf < Cols.Count AndAlso Cols(RunSta.Cf) IsNot Nothing Then
                                Dim C As Integer() = Cols(RunSta.Cf)
                                Out.Append("\C" & EntityColor.LookUpAci(CByte(C(0)), CByte(C(1)), CByte(C(2))) & ";")
                            End If
                            Out.Append(Run.ToString & "}")
                            Run.Clear()
                        End Sub
            Dim AddTxt = Sub(s As String)
                             If Dest = "fonttbl" Then FntNam.Append(s) : Return
                             If Dest <> "" Then Return
                             If Run.Length > 0 AndAlso Not Cur.SameRun(RunSta) Then Flush()
                             If Run.Length = 0 Then RunSta = Cur.Clone
                             If ParFs = 0 Then ParFs = Cur.Fs
                             For Each Ch As Char In s
                                 Select Case Ch
                                     Case "\"c : Run.Append("\\")
                                     Case "{"c : Run.Append("\{")
                                     Case "}"c : Run.Append("\}")
                                     Case Else : Run.Append(Ch)
                                 End Select
                             Next
                         End Sub

            Do While I < rtf.Length
                Dim Ch As Char = rtf(I)
                Select Case Ch
                    Case "{"c
                        Cur.Dest = Dest
                        Stk.Push(Cur.Clone)
                        I += 1
                    Case "}"c
                        If Stk.Count > 0 Then Cur = Stk.Pop
                        Dest = Cur.Dest
                        I += 1
                    Case vbCr, vbLf
                        I += 1
                    Case "\"c
                        I += 1
                        If I >= rtf.Length Then Exit Do
                        Dim Nx As Char = rtf(I)
                        If Nx = "\"c OrElse Nx = "{"c OrElse Nx = "}"c Then
                            AddTxt(Nx)
                            I += 1
                        ElseIf Nx = "'"c Then
                            AddTxt(Encoding.GetEncoding(1252).GetString({Convert.ToByte(rtf.Substring(I + 1, 2), 16)}))
                            I += 3
                        ElseIf Nx = "*"c Then
                            Dest = "skip"
                            I += 1
                        ElseIf Char.IsLetter(Nx) Then
                            Dim J As Integer = I
                            Do While J < rtf.Length AndAlso Char.IsLetter(rtf(J)) : J += 1 : Loop
                            Dim Wrd As String = rtf.Substring(I, J - I)
                            Dim K As Integer = J
                            If K < rtf.Length AndAlso rtf(K) = "-"c Then K += 1
                            Do While K < rtf.Length AndAlso Char.IsDigit(rtf(K)) : K += 1 : Loop
                            Dim HasArg As Boolean = K > J
                            Dim Arg As Integer = If(HasArg, Integer.Parse(rtf.Substring(J, K - J)), 0)
                            If K < rtf.Length AndAlso rtf(K) = " "c Then K += 1
                            I = K
                            Select Case Wrd
                                Case "fonttbl" : Dest = "fonttbl"
                                Case "colortbl" : Dest = "colortbl"
                                Case "stylesheet", "info", "pict", "header", "footer", "generator" : Dest = "skip"
                                Case "f"
                                    If Dest = "fonttbl" Then FntNum = Arg : FntNam.Clear() Else Cur.F = Arg
                                Case "red", "green", "blue"
                                    If ColRgb Is Nothing Then ColRgb = {0, 0, 0}
                                    ColRgb(Array.IndexOf({"red", "green", "blue"}, Wrd)) = Arg
                                Case "b" : Cur.B = Not HasArg OrElse Arg <> 0
                                Case "i" : Cur.It = Not HasArg OrElse Arg <> 0
                                Case "cf" : Cur.Cf = Arg
                                Case "fs" : Cur.Fs = Arg
                                Case "plain" : Cur.B = False : Cur.It = False : Cur.Cf = 0
                                Case "pard" : FirstInd = 0 : LeftInd = 0
                                Case "li" : LeftInd = Arg
                                Case "fi" : FirstInd = Arg
                                Case "tab" : AddTxt(vbTab)
                                Case "line", "par"
                                    If Dest = "" AndAlso Run.Length > 0 Then Run.Append("\P")
                                Case "u"
                                    AddTxt(ChrW(If(Arg < 0, Arg + 65536, Arg)))
                                    If I < rtf.Length AndAlso rtf(I) = "?"c Then I += 1
                            End Select
                        Else
                            I += 1
                        End If
                    Case ";"c
                        If Dest = "fonttbl" Then
                            If FntNum >= 0 Then Fnts(FntNum) = FntNam.ToString.Trim
                            FntNam.Clear()
                        ElseIf Dest = "colortbl" Then
                            Cols.Add(ColRgb)
                            ColRgb = Nothing
                        Else
                            AddTxt(";")
                        End If
                        I += 1
                    Case Else
                        AddTxt(Ch)
                        I += 1
                End Select
            Loop
            Flush()
            Dim Txt As String = Out.ToString
            If Txt.EndsWith("\P}") Then Txt = Txt.Substring(0, Txt.Length - 3) & "}"
            If FirstInd <> 0 OrElse LeftInd <> 0 Then
                Dim Fac As Double = txtHgt / (If(ParFs > 0, ParFs, 20) / 2.0) / 20.0
                Txt = "\pxi" & Fmt(FirstInd * Fac) & ",l" & Fmt(LeftInd * Fac) & ";" & Txt
            End If
            Return Txt
        End Function

        Private Shared Function Fmt(v As Double) As String
            Return v.ToString("0.####", CultureInfo.InvariantCulture)
        End Function

        Private Class RtfState
            Friend F As Integer, Fs As Integer = 24, B As Boolean, It As Boolean, Cf As Integer
            Friend Dest As String = ""
            Friend Function Clone() As RtfState
                Return CType(MemberwiseClone(), RtfState)
            End Function
            Friend Function SameRun(o As RtfState) As Boolean
                Return o IsNot Nothing AndAlso o.F = F AndAlso o.B = B AndAlso o.It = It AndAlso o.Cf = Cf
            End Function
        End Class
#End Region

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("contents", Contents)
            F.Put("height", TextHeight.ToString("R", CultureInfo.InvariantCulture))
            F.Put("width", Width.ToString("R", CultureInfo.InvariantCulture))
            F.Put("loc", Filer.PntStr(Location))
            F.Put("style", TextStyleId.Hnd)
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "contents" : Contents = value
                Case "height" : TextHeight = Filer.Num(value)
                Case "width" : Width = Filer.Num(value)
                Case "loc" : Location = Filer.StrPnt(value)
                Case "style" : If value <> "0" Then TextStyleId = New ObjectId(Db, CLng(value))
                Case Else : MyBase.LoadFrom(key, value)
            End Select
        End Sub
    End Class
#End Region

End Namespace
