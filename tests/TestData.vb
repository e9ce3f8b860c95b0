Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Files and bytes that the tests build.
''' </summary>
Friend Module TestData

    ''' <summary>
    ''' Little-endian bytes of each value in turn: 1 for a Byte, 2 for a UShort, 4 for anything else.
    ''' </summary>
    Function Pack(ByVal ParamArray values() As Object) As Byte()
        Dim result As New List(Of Byte)
        For Each v As Object In values
            If TypeOf v Is Byte Then
                result.Add(v)
            ElseIf TypeOf v Is UShort Then
                result.AddRange(BitConverter.GetBytes(CUShort(v)))
            ElseIf TypeOf v Is Single Then
                result.AddRange(BitConverter.GetBytes(CSng(v)))
            ElseIf TypeOf v Is Byte() Then
                result.AddRange(CType(v, Byte()))
            ElseIf TypeOf v Is UInteger Then
                result.AddRange(BitConverter.GetBytes(CUInt(v)))
            Else
                result.AddRange(BitConverter.GetBytes(CInt(v)))
            End If
        Next
        Return result.ToArray
    End Function

    Function TempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes an OBJ and its MTL: two materials, faces that share positions, a negative index and
    ''' comments. Returns the OBJ's path.
    ''' </summary>
    Function WriteObj() As String
        Dim folder As String = TempFolder()
        File.WriteAllLines(Path.Combine(folder, "t.mtl"), {"# colours", "newmtl red", "Kd 1 0.5 0", "Ks 0 0 1", "newmtl blue", "Kd 0 0 1"})
        File.WriteAllLines(Path.Combine(folder, "t.obj"), {"mtllib t.mtl", "# a comment",
            "v 0 0 0", "v 2 0 0", "v 2 2 0", "v 0 2 0", "v 2 2 4", "vt 0 0", "vt 1 1", "vn 0 0 1",
            "usemtl red", "f 1/1/1 2/2/1 3/1/1", "f 2/2/1 3/1/1 4/2/1 # continues the strip",
            "f 3/2/1 4/1/1 -1/1/1 # other UVs at the strip's last two corners",
            "usemtl blue", "f 3/1/1 4/1/1 -1/2/1"})
        Return Path.Combine(folder, "t.obj")
    End Function

    ''' <summary>
    ''' A 52-byte OBJECT record.
    ''' </summary>
    Function ObjectRecord(ByVal flags As Integer, ByVal attach As UInteger, ByVal pos() As Single, ByVal rot() As Integer, ByVal scl() As Single, ByVal child As UInteger, ByVal sibling As UInteger) As Byte()
        Return Pack(flags, attach, pos(0), pos(1), pos(2), rot(0), rot(1), rot(2), scl(0), scl(1), scl(2), child, sibling)
    End Function

    ''' <summary>
    ''' obj2nj's attach of WriteObj, then a root OBJECT (at 326) holding it and its child (at 378),
    ''' turned a quarter turn about Y, with none.
    ''' </summary>
    Function RawModel() As Byte()
        Dim nj() As Byte = obj2nj.Module1.obj2nj(WriteObj())
        Dim attach As UInteger = nj.Length - 44
        Return Pack(nj, ObjectRecord(0, attach, {1, 2, 3}, {0, 0, 0}, {1, 1, 1}, nj.Length + 52, 0),
                    ObjectRecord(0, 0, {3, 0, 0}, {0, &H4000, 0}, {1, 1, 1}, 0, 0))
    End Function

    ''' <summary>
    ''' A model for a file whose pointers add base to an offset: one material (at 0), an attach with
    ''' only that material (at 20), a root OBJECT (at 64) and its child (at 116).
    ''' </summary>
    Function MaterialModel(ByVal base As UInteger) As Byte()
        Return Pack(&HFF102030UI, &HFFFFFFFFUI, 1.0F, 3, CByte(0), CByte(&H24), CByte(&H20), CByte(&H94),
                    0, 0, 0, 0, base, 0US, 1US, New Byte(19) {},
                    ObjectRecord(0, base + 20, {1, 2, 3}, {0, 0, 0}, {1, 1, 1}, base + 116, 0),
                    ObjectRecord(0, 0, {0, 0, 0}, {0, 0, 0}, {1, 1, 1}, 0, 0))
    End Function

    ''' <summary>
    ''' A PE file with one section, read from &amp;H200 and laid out at &amp;H1000, that holds
    ''' MaterialModel at the section's start. Its root is at &amp;H401040 as the file's pointers
    ''' give it.
    ''' </summary>
    Function PEFile() As Byte()
        Dim bytes(&H200 + 167) As Byte
        BitConverter.GetBytes(&H40).CopyTo(bytes, &H3C)
        ' Section count 1, optional header of 16 bytes, so the table is at &H40 + 24 + 16.
        Pack(&H4550, 0US, 1US, 0, 0, 0, 16US, 0US).CopyTo(bytes, &H40)
        Pack(0, 0, 200, &H1000, 168, &H200).CopyTo(bytes, &H68)
        MaterialModel(&H401000).CopyTo(bytes, &H200)
        Return bytes
    End Function

    ''' <summary>
    ''' Three objects: the root (at 0) with a child (at 52), whose sibling (at 104) is noanimate;
    ''' then an animation (at 156) of 10 frames with position and scale tracks: the root's position
    ''' goes from (0, 0, 0) at frame 0 to (20, 10, -10) at frame 10, and its scale from 1 to 3; the
    ''' child has only a scale track, of one key at frame 0.
    ''' </summary>
    Function Hierarchy() As Byte()
        Return Pack(ObjectRecord(0, 0, {1, 2, 3}, {0, 0, 0}, {1, 1, 1}, 52, 0),
                    ObjectRecord(0, 0, {4, 5, 6}, {0, 0, 0}, {1, 1, 1}, 0, 104),
                    ObjectRecord(&H40, 0, {7, 8, 9}, {0, 0, 0}, {1, 1, 1}, 0, 0),
                    0, 164, 176, 10, 5US, 0US,
                    208, 240, 2, 2,
                    0, 272, 0, 1,
                    0, 0.0F, 0.0F, 0.0F, 10, 20.0F, 10.0F, -10.0F,
                    0, 1.0F, 1.0F, 1.0F, 10, 3.0F, 3.0F, 3.0F,
                    0, 2.0F, 2.0F, 2.0F)
    End Function

End Module
