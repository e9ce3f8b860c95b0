' Converts a Wavefront OBJ model and its MTL materials into one byte array, which it writes to
' disk. Main takes the input and output paths from the command line or the console and calls
' obj2nj. obj2nj parses positions, normals, texture coordinates, materials and triangles into an
' ATTACH. It merges corners that share a position and normal, then chains each mesh's triangles
' into strips. ATTACH.GetBytes lays out materials, strips, UVs, mesh records, vertices and normals
' in that order, then appends a 44-byte table of offsets and counts at the very end.
Imports System.IO

Public Module Module1

    Public Sub Main()
        ' Args(0) is the program's own path, so the input file is Args(1) and the output file is
        ' Args(2); a missing argument is read from the console instead.
        Dim Args As String() = Environment.GetCommandLineArgs()
        Dim NJBytes As Byte()
        Console.Write("File: ")
        Try
            If Args.Length > 1 Then
                Console.WriteLine(Args(1))
                NJBytes = obj2nj(Args(1))
            Else
                NJBytes = obj2nj(Console.ReadLine)
            End If

            Console.Write("Save to: ")
            If Args.Length > 2 Then
                Console.WriteLine(Args(2))
                File.WriteAllBytes(Args(2), NJBytes)
            Else
                File.WriteAllBytes(Console.ReadLine, NJBytes)
            End If
        Catch e As FileNotFoundException
            Console.WriteLine("Could not find file """ & e.FileName & """!")
        End Try
    End Sub

    Public Function obj2nj(ByVal objfile As String) As Byte()
        Dim objtext As String() = File.ReadAllLines(objfile)
        Dim AttachStuff As New ATTACH
        Dim UVs As New List(Of UV)
        Dim Vertexes As New List(Of VERTEX)
        Dim Normals As New List(Of VERTEX)
        Dim Line As String
        Dim SplitLine As String()
        Dim SplitMtlLine As String()
        Dim MtlLine As String
        Dim i As Integer
        Dim cVER As VERTEX
        Dim cNRM As VERTEX
        Dim NoUV As New UV(0, 0)

        For Each Line In objtext
            ' Text after '#' is a comment and is cut off before splitting; a blank or comment-only
            ' line gives no tokens and is skipped.
            SplitLine = Line.Split("#")
            Line = SplitLine(0)
            SplitLine = Line.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            If SplitLine.Length = 0 Then
                Continue For
            End If
            Select Case SplitLine(0).ToLowerInvariant
                Case "mtllib"
                    ' The MTL path is resolved relative to the OBJ file's folder.
                    Dim mtllines As String() = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(objfile), SplitLine(1)))
                    Dim newMATE As MATERIAL
                    For Each MtlLine In mtllines
                        SplitMtlLine = MtlLine.Split("#")
                        MtlLine = SplitMtlLine(0)
                        SplitMtlLine = MtlLine.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                        If SplitMtlLine.Length = 0 Then
                            Continue For
                        End If

                        Select Case SplitMtlLine(0).ToLowerInvariant
                            Case "newmtl"
                                newMATE = New MATERIAL
                                newMATE.name = SplitMtlLine(1)
                                AttachStuff.Material.Add(newMATE)

                            ' Kd and Ks apply to the material added by the last newmtl, so newmtl
                            ' must come before them. Each channel is scaled to 0–255, rounded and
                            ' packed as red<<16 | green<<8 | blue. For example, Kd 1 0.5 0 gives
                            ' 255, 128 and 0, which is &HFF8000, and bits 24 to 31 become zero.
                            Case "kd"
                                AttachStuff.Material.Item(AttachStuff.Material.Count - 1).Diffuse = (Math.Round(Single.Parse(SplitMtlLine(1), Globalization.CultureInfo.InvariantCulture) * 255) << 16) Or _
                                           (Math.Round(Single.Parse(SplitMtlLine(2), Globalization.CultureInfo.InvariantCulture) * 255) << 8) Or _
                                            Math.Round(Single.Parse(SplitMtlLine(3), Globalization.CultureInfo.InvariantCulture) * 255)

                            Case "ks"
                                AttachStuff.Material.Item(AttachStuff.Material.Count - 1).Specular = (Math.Round(Single.Parse(SplitMtlLine(1), Globalization.CultureInfo.InvariantCulture) * 255) << 16) Or _
                                           (Math.Round(Single.Parse(SplitMtlLine(2), Globalization.CultureInfo.InvariantCulture) * 255) << 8) Or _
                                            Math.Round(Single.Parse(SplitMtlLine(3), Globalization.CultureInfo.InvariantCulture) * 255)

                        End Select

                    Next
                Case "v"
                    Vertexes.Add(New VERTEX(Single.Parse(SplitLine(1), Globalization.CultureInfo.InvariantCulture), Single.Parse(SplitLine(2), Globalization.CultureInfo.InvariantCulture), Single.Parse(SplitLine(3), Globalization.CultureInfo.InvariantCulture)))

                Case "vn"
                    Normals.Add(New VERTEX(Single.Parse(SplitLine(1), Globalization.CultureInfo.InvariantCulture), Single.Parse(SplitLine(2), Globalization.CultureInfo.InvariantCulture), Single.Parse(SplitLine(3), Globalization.CultureInfo.InvariantCulture)))

                Case "vt"
                    ' Coordinates are scaled by 255 and stored as Int16 by the UV constructor, so
                    ' vt 0.5 0.25 becomes (128, 64).
                    UVs.Add(New UV(Single.Parse(SplitLine(1), Globalization.CultureInfo.InvariantCulture) * 255, Single.Parse(SplitLine(2), Globalization.CultureInfo.InvariantCulture) * 255))

                ' Each usemtl starts a new mesh that later faces go into. MatID takes the index of
                ' the first material with that name and stays 0 if none matches.
                Case "usemtl"
                    AttachStuff.Mesh.Add(New MESH)
                    For i = 0 To AttachStuff.Material.Count - 1
                        If AttachStuff.Material.Item(i).name = SplitLine(1) Then
                            AttachStuff.Mesh.Item(AttachStuff.Mesh.Count - 1).MatID = i
                            Exit For
                        End If
                    Next

                Case "f"
                    ' Faces that come before any usemtl go into a mesh created here, and that mesh
                    ' keeps MatID 0.
                    If AttachStuff.Mesh.Count = 0 Then
                        AttachStuff.Mesh.Add(New MESH)
                    End If
                    ' Will always be triangles, but can be ngons
                    Dim Face(2) As UShort
                    Dim j As Integer
                    For i = 1 To 3
                        ' File indices are 1-based, and negative ones count back from the end. For
                        ' example, -1 becomes -2 and GetItemNeg maps it to the last item. A corner
                        ' may be v, v/vt, v//vn or v/vt/vn: the two slashes added leave a missing
                        ' part empty, and a corner without one gets a zero normal or NoUV.
                        Dim Corner As String() = (SplitLine(i) & "//").Split("/")
                        cVER = GetItemNeg(Vertexes, Corner(0) - 1)
                        cNRM = If(Corner(2) = "", New VERTEX(0, 0, 0), GetItemNeg(Normals, Corner(2) - 1))
                        ' One UV is appended per corner, so each mesh's UV list keeps three
                        ' entries per face, in the same order as Poly.
                        AttachStuff.Mesh.Item(AttachStuff.Mesh.Count - 1).UV.Add(If(Corner(1) = "", NoUV, GetItemNeg(UVs, Corner(1) - 1)))

                        ' List.IndexOf uses Equals, which VERTEX does not override, so the search
                        ' matches the same VERTEX instance. That is the same OBJ v index, not
                        ' equal coordinates. A match is then kept only if its stored normal is
                        ' equal in value, compared with VERTEX's = operator.
                        j = AttachStuff.Vertex.IndexOf(cVER)
                        While j > -1
                            If AttachStuff.Normal.Item(j) = cNRM Then
                                Exit While
                            End If
                            j = AttachStuff.Vertex.IndexOf(cVER, j + 1)
                        End While

                        If j > -1 Then
                            ' Assigning to UShort means the merged vertex count must stay within
                            ' 65536.
                            Face(i - 1) = j
                            Continue For
                        End If

                        ' Vertex and Normal grow together, so index j in one always pairs with
                        ' index j in the other.
                        AttachStuff.Vertex.Add(cVER)
                        AttachStuff.Normal.Add(cNRM)
                        Face(i - 1) = AttachStuff.Vertex.Count - 1
                    Next
                    AttachStuff.Mesh.Item(AttachStuff.Mesh.Count - 1).Poly.Add(Face)

            End Select

        Next

        ' Now let's make strips.
        Dim m As MESH
        Dim TriStrip As List(Of UInt16)
        Dim Face2 As UInt16()
        Dim FaceUV As List(Of UV)
        Dim k As Integer

        ' A usemtl line with no f lines after it leaves a mesh with no faces, which is dropped.
        AttachStuff.Mesh.RemoveAll(Function(x) x.Poly.Count = 0)
        For Each m In AttachStuff.Mesh
            TriStrip = New List(Of UInt16)
            ' FaceUV holds three UVs a face left in Poly, and m.UV then gets one UV a strip index.
            FaceUV = m.UV
            m.UV = New List(Of UV)
            ' The first remaining face always opens a strip, and its three UVs move from FaceUV to
            ' m.UV at the same time.
            TriStrip.Add(m.Poly(0)(0))
            TriStrip.Add(m.Poly(0)(1))
            TriStrip.Add(m.Poly(0)(2))
            m.UV.AddRange(FaceUV.GetRange(0, 3))
            FaceUV.RemoveRange(0, 3)
            m.Poly.RemoveAt(0)
            While m.Poly.Count > 0

                ' k counts three UVs for each face before Face2.
                k = 0
                For Each Face2 In m.Poly
                    ' A strip's length is one byte, so a full strip takes no face.
                    If TriStrip.Count = 255 Then
                        Exit For
                    End If
                    ' A face extends the strip only when its first two indices equal the strip's
                    ' last two, in that order, with the same vt at those two corners.
                    If (Face2(0) = TriStrip(TriStrip.Count - 2)) And (Face2(1) = TriStrip(TriStrip.Count - 1)) And (FaceUV(k) Is m.UV(m.UV.Count - 2)) And (FaceUV(k + 1) Is m.UV(m.UV.Count - 1)) Then
                        TriStrip.Add(Face2(2))
                        m.UV.Add(FaceUV(k + 2))
                        FaceUV.RemoveRange(k, 3)
                        m.Poly.Remove(Face2)
                        ' After a face is added, the jump restarts the scan from the first
                        ' remaining face, because the strip's tail has changed.
                        GoTo NextPoly
                    End If
                    k += 3
                Next

                ' Reached when no remaining face fits or the strip is full: the strip is stored
                ' and the next face opens a new one.
                m.Strips.Add(TriStrip)
                TriStrip = New List(Of UInt16)
                TriStrip.Add(m.Poly(0)(0))
                TriStrip.Add(m.Poly(0)(1))
                TriStrip.Add(m.Poly(0)(2))
                m.UV.AddRange(FaceUV.GetRange(0, 3))
                FaceUV.RemoveRange(0, 3)
                m.Poly.RemoveAt(0)

NextPoly:
            End While
            ' Whenever a mesh is processed, the current strip holds at least three indices here,
            ' so this stores the final strip.
            If TriStrip.Count > 0 Then
                m.Strips.Add(TriStrip)
            End If

        Next

        ' And convert to NJbytes
        Return AttachStuff.GetBytes

    End Function

    ''' <summary>
    ''' A non-negative index is used as is. A negative one counts from the end through a.Count +
    ''' index + 1, so with 10 items an index of -4 picks item 7.
    ''' </summary>
    Public Function GetItemNeg(Of T)(ByVal a As List(Of T), ByVal index As Integer) As T
        If index >= 0 Then
            Return a(index)
        Else
            Return a(a.Count + index + 1)
        End If
    End Function

End Module

Partial Public Class ATTACH
    ''' <summary>
    ''' Vertex and Normal are parallel lists built by obj2nj, one entry per merged corner.
    ''' </summary>
    Public Vertex As New List(Of VERTEX)
    Public Normal As New List(Of VERTEX)
    Public Mesh As New List(Of MESH)
    Public Material As New List(Of MATERIAL)
    ''' <summary>
    ''' Center and Radius are filled in when ComputeBoundingSphere runs inside GetBytes.
    ''' </summary>
    Public Center(2) As Single
    Public Radius As Single

    Public Shared ReadOnly Property Size() As Integer
        Get
            Return 44
        End Get
    End Property

    ''' <summary>
    ''' Offsets written into the header are byte positions from the start of the output. Material
    ''' records sit at offset 0, then strips, then UVs, then mesh records, vertices and normals, and
    ''' the header comes last.
    ''' </summary>
    Public Function GetBytes() As Byte()
        Dim BytesList As New List(Of Byte)
        Dim bytes As Byte() = New Byte(Size - 1) {}
        BitConverter.GetBytes(CUShort(Material.Count)).CopyTo(bytes, 22)
        For Each MAT As MATERIAL In Material
            BytesList.AddRange(MAT.GetBytes)
        Next
        BitConverter.GetBytes(CUShort(Mesh.Count)).CopyTo(bytes, 20)
        Dim i As Integer
        For i = 0 To Mesh.Count - 1
            ' Each strip is written as a count byte, a zero byte, then its indices as UInt16
            ' values. Its count is at most 255 because obj2nj caps strip length at 255.
            Mesh.Item(i).polyptr = BytesList.Count
            For Each TRIS As List(Of UInt16) In Mesh.Item(i).Strips
                BytesList.Add(TRIS.Count)
                BytesList.Add(0)
                For Each Punt As UInt16 In TRIS
                    BytesList.AddRange(BitConverter.GetBytes(Punt))
                Next
            Next
        Next
        For i = 0 To Mesh.Count - 1
            Mesh.Item(i).uvptr = BytesList.Count
            For Each UVz As UV In Mesh.Item(i).UV
                BytesList.AddRange(UVz.GetBytes)
            Next
        Next
        ' Offset 12 holds the start of the mesh records, and each record's polyptr and uvptr must
        ' be set before MESH.GetBytes runs below.
        BitConverter.GetBytes(BytesList.Count).CopyTo(bytes, 12)
        For Each MESHy As MESH In Mesh
            BytesList.AddRange(MESHy.GetBytes)
        Next
        ' Offset 8 holds the vertex count, and offset 0 holds the start of the vertex array.
        ' Offset 4 is written next with the start of the normal array.
        BitConverter.GetBytes(Vertex.Count).CopyTo(bytes, 8)
        BitConverter.GetBytes(BytesList.Count).CopyTo(bytes, 0)
        For Each VERTEXy As VERTEX In Vertex
            BytesList.AddRange(VERTEXy.GetBytes)
        Next
        BitConverter.GetBytes(BytesList.Count).CopyTo(bytes, 4)
        For Each VERTEXy As VERTEX In Normal
            BytesList.AddRange(VERTEXy.GetBytes)
        Next
        ComputeBoundingSphere()
        BitConverter.GetBytes(Center(0)).CopyTo(bytes, 24)
        BitConverter.GetBytes(Center(1)).CopyTo(bytes, 28)
        BitConverter.GetBytes(Center(2)).CopyTo(bytes, 32)
        BitConverter.GetBytes(Radius).CopyTo(bytes, 36)
        ' The header is appended last, so it occupies the final 44 bytes. Offsets 20 and 22 hold
        ' the mesh and material counts.
        BytesList.AddRange(bytes)
        Return BytesList.ToArray
    End Function

End Class

Public Class VERTEX
    Public X As Single
    Public Y As Single
    Public Z As Single

    Public Shared ReadOnly Property Size() As Integer
        Get
            Return 12
        End Get
    End Property

    ''' <summary>
    ''' Writes X, Y and Z as 4-byte floats, using BitConverter in the machine's byte order.
    ''' </summary>
    Public Function GetBytes() As Byte()
        Dim bytes As Byte() = New Byte(Size - 1) {}
        BitConverter.GetBytes(X).CopyTo(bytes, 0)
        BitConverter.GetBytes(Y).CopyTo(bytes, 4)
        BitConverter.GetBytes(Z).CopyTo(bytes, 8)
        Return bytes
    End Function

    Public Sub New(ByVal X As Single, ByVal Y As Single, ByVal Z As Single)
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub

    ''' <summary>
    ''' These operators compare coordinates by value, and obj2nj uses them to match normals.
    ''' </summary>
    Public Shared Operator =(ByVal a As VERTEX, ByVal b As VERTEX) As Boolean
        Return (a.X = b.X) And (a.Y = b.Y) And (a.Z = b.Z)
    End Operator

    Public Shared Operator <>(ByVal a As VERTEX, ByVal b As VERTEX) As Boolean
        Return Not (a = b)
    End Operator

End Class

Public Class MATERIAL
    ''' <summary>
    ''' These defaults stay in place unless Kd or Ks overrides them, and name is used only for
    ''' usemtl lookup, not written out.
    ''' </summary>
    Public Diffuse As Integer = &HFFB2B2B2
    Public Specular As Integer = &HFFFFFFFF
    Public Unknown1 As UInt32 = &H41300000
    Public TexID As Integer
    Public Unknown2 As Byte
    Public Unknown3 As Byte = &H24
    Public UVClamp As Byte = &H20
    Public EndOfMat As Byte = &H94
    Public name As String

    Public Shared ReadOnly Property Size() As Integer
        Get
            Return 20
        End Get
    End Property

    ''' <summary>
    ''' Writes a 20-byte record: Diffuse, Specular, Unknown1 and TexID as 4-byte values, then the
    ''' four single bytes at offsets 16 to 19.
    ''' </summary>
    Public Function GetBytes() As Byte()
        Dim bytes As Byte() = New Byte(Size - 1) {}
        BitConverter.GetBytes(Diffuse).CopyTo(bytes, 0)
        BitConverter.GetBytes(Specular).CopyTo(bytes, 4)
        BitConverter.GetBytes(Unknown1).CopyTo(bytes, 8)
        BitConverter.GetBytes(TexID).CopyTo(bytes, 12)
        bytes(16) = Unknown2
        bytes(17) = Unknown3
        bytes(18) = UVClamp
        bytes(19) = EndOfMat
        Return bytes
    End Function

End Class

Public Class MESH
    Public MatID As UInt16
    ''' <summary>
    ''' Poly holds the faces until the strip pass, which empties it into Strips and reorders UV to
    ''' one entry per strip index.
    ''' </summary>
    Public Poly As New List(Of UInt16())
    Public Strips As New List(Of List(Of UInt16))
    Public UV As New List(Of UV)
    Public polyptr As Integer
    Public uvptr As Integer

    Public Shared ReadOnly Property Size() As Integer
        Get
            Return 28
        End Get
    End Property

    Public Function GetBytes() As Byte()
        Dim bytes As Byte() = New Byte(Size - 1) {}
        ' MatID is cut to 14 bits and the top two bits of the first 16-bit value are set, so MatID
        ' 3 is written as &HC003.
        BitConverter.GetBytes(CUShort(MatID And &H3FFF)).CopyTo(bytes, 0)
        bytes(1) = bytes(1) Or &HC0
        BitConverter.GetBytes(CUShort(Strips.Count)).CopyTo(bytes, 2)
        ' Strip data starts at polyptr and UV data at uvptr; bytes left unwritten in the 28-byte
        ' record stay zero.
        BitConverter.GetBytes(polyptr).CopyTo(bytes, 4)
        BitConverter.GetBytes(uvptr).CopyTo(bytes, 20)
        Return bytes
    End Function

End Class

Public Class UV
    Public U As Int16
    Public V As Int16

    Public Shared ReadOnly Property Size() As Integer
        Get
            Return 4
        End Get
    End Property

    Public Function GetBytes() As Byte()
        Dim bytes As Byte() = New Byte(Size - 1) {}
        ' Writes U and then V as 2-byte signed values.
        BitConverter.GetBytes(U).CopyTo(bytes, 0)
        BitConverter.GetBytes(V).CopyTo(bytes, 2)
        Return bytes
    End Function

    Public Sub New(ByVal U As Int16, ByVal V As Int16)
        Me.U = U
        Me.V = V
    End Sub
End Class
