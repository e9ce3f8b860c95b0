Imports SAModel

Public Class SAModelTests

    <Fact>
    Public Sub HierarchyFollowsChildThenSibling()
        ' The root's child pointer is 52 and the child's sibling pointer is 104, so reading from 0
        ' reaches all three records.
        Dim root As New SAModel.OBJECT(Hierarchy, 0, FileTypes.Raw, Nothing, False)
        Dim objects As List(Of SAModel.OBJECT) = root.GetObjects
        Assert.Equal({0UI, 52UI, 104UI}, objects.Select(Function(o) o.origaddr))
        Assert.Null(root.Parent)
        ' The sibling shares the child's parent.
        Assert.Same(root, objects(1).Parent)
        Assert.Same(root, objects(2).Parent)
        ' Only the record at 104 sets flag &H40.
        Assert.Equal({False, False, True}, objects.Select(Function(o) o.noanimate))
        Assert.Equal({7.0F, 8.0F, 9.0F}, objects(2).Position)
        Assert.Null(root.Attach)
    End Sub

    <Fact>
    Public Sub AnimationReadsPresentTracksAndInterpolates()
        Dim anim As New Animation(Hierarchy, 156, FileTypes.Raw)
        Assert.Equal(10, anim.framecount)
        Assert.Equal(0UI, CType(anim.Model, SAModel.OBJECT).origaddr)
        ' Position and scale are set, rotation is not: the counts follow the two pointers.
        Assert.Null(anim.Data(0).Rotation)
        ' Frame 4 is 4/10 of the way from (0, 0, 0) at frame 0 to (20, 10, -10) at frame 10.
        Assert.Equal({8.0F, 4.0F, -4.0F}, anim.Data(0).Position(4).position)
        ' Scale.Position lists the stored keys with their addresses, while indexing by frame
        ' interpolates, so frame 5 between scales 1 and 3 gives 2.
        Assert.Equal(240UI, anim.Data(0).Scale.Position(0).origaddress)
        Assert.Equal(2.0F, anim.Data(0).Scale(5).scale(0), 5)
        ' A zero pointer leaves a track out, though its flag is set.
        Assert.Null(anim.Data(1).Position)
        Assert.Equal(272UI, anim.Data(1).Scale.Position(0).origaddress)
        ' Only the two animated objects have an entry.
        Assert.Throws(Of IndexOutOfRangeException)(Function() anim.Data(2))
    End Sub

    <Fact>
    Public Sub RotationKeysInterpolateToWholeAngles()
        ' Flags 2 set rotation only, so the entry at 72 holds one pointer (80) and one count (2);
        ' its keys are frame 0 at zero and frame 10 at (&H4000, -10, 0).
        Dim file() As Byte = Pack(ObjectRecord(0, 0, {0, 0, 0}, {0, 0, 0}, {1, 1, 1}, 0, 0),
                                  0, 60, 72, 10, 2US, 0US, 80, 2, 0, 0, 0, 0, 10, &H4000, -10, 0)
        Dim anim As New Animation(file, 52, FileTypes.Raw)
        Assert.Null(anim.Data(0).Position)
        ' At frame 3, 0.3 × &H4000 is 4915.2 and 0.3 × -10 is -3, and the fraction is not kept.
        Assert.Equal({4915, -3, 0}, anim.Data(0).Rotation(3).rotation)
    End Sub

    <Fact>
    Public Sub OneKeyTracksGiveTheirKeyAtOtherFrames()
        ' Position key at frame 0 (0, 7, 0), rotation key at frame 2, in a 4-frame animation.
        Dim file() As Byte = Pack(ObjectRecord(0, 0, {0, 0, 0}, {0, 0, 0}, {1, 1, 1}, 0, 0),
                                  0, 60, 72, 4, 3US, 0US, 88, 104, 1, 1, 0, 0.0F, 7.0F, 0.0F, 2, &H100, &H200, &H300)
        Dim anim As New Animation(file, 52, FileTypes.Raw)
        ' A track of one key gives that key at every frame, whether before or after it.
        Assert.Equal({0.0F, 7.0F, 0.0F}, anim.Data(0).Position(3).position)
        Assert.Equal({&H100, &H200, &H300}, anim.Data(0).Rotation(0).rotation)
    End Sub

    <Fact>
    Public Sub Obj2njAttachUnderObjectIsRead()
        Dim file() As Byte = RawModel()
        ' The root starts at obj2nj's output length, 326, and its attach is the last 44 bytes of
        ' that output (282).
        Dim objects As List(Of SAModel.OBJECT) = New SAModel.OBJECT(file, 326, FileTypes.Raw, Nothing, False).GetObjects
        Assert.Equal(2, objects.Count)
        Assert.Null(objects(1).Attach)
        Dim attach As ATTACH = objects(0).Attach
        Assert.Equal(282UI, attach.origaddr)
        Assert.Equal(5, attach.VertexTotal)
        Assert.Equal(222UI, attach.Normal.origaddr)
        Assert.Equal(4.0F, attach.Vertex(4).Z)
        ' The materials are at 0, where the stored pointer is zero.
        Assert.Equal(2, attach.MaterialTotal)
        Assert.Equal(&HFF8000, attach.Material(0).Diffuse.ToArgb)
        Assert.Equal(&HFF, attach.Material(1).Diffuse.ToArgb)
        Assert.Equal(2, attach.MeshTotal)
        Assert.Equal(PolyTypes.Strips, attach.Mesh(0).Poly.type)
        ' Faces 1 2 3 and 2 3 4 join into one strip; the third face's other UVs keep it out, so
        ' its three indices make 4 + 3 = 7 UVs.
        Assert.Equal({0US, 1US, 2US, 3US}, attach.Mesh(0).Poly.Strips(0).Indices)
        Assert.Equal(1, attach.Mesh(1).MatID)
        ' One UV a poly index.
        Assert.Equal(7, attach.Mesh(0).UV.Count)
        Assert.Equal(3, attach.Mesh(1).UV.Count)
        Assert.Equal(0, attach.Mesh(1).VColor.Count)
    End Sub

    <Fact>
    Public Sub DreamcastMeshesOfEachPolyType()
        Dim file() As Byte = Pack(CByte(3), CByte(0), 0US, 1US, 2US, CByte(4), CByte(0), 1US, 2US, 3US, 0US,
                                  0US, 1US, 2US, 1US, 2US, 3US,
                                  CByte(5), CByte(0), 0US, 1US, 2US, 3US, 0US,
                                  &HFF000001, &HFF000002, &HFF000003, &HFF000004, &HFF000005,
                                  New Byte(23) {}, 1.0F, 0.0F, 0.0F, 2.0F, 0.0F, 0.0F, 3.0F, 0.0F, 0.0F, 4.0F, 0.0F, 0.0F,
                                  &HC001US, 2US, 0, 0, 0, 0, 0,
                                  0US, 2US, 18, 0, 0, 0, 62,
                                  &H8002US, 1US, 30, 0, 0, 42, 0,
                                  86, 0, 4, 134, 0, 3US, 0US)
        ' The attach at 206 points at four vertices at 86 and three 24-byte meshes at 134, with no
        ' normals or materials; poly data sits at 0, 18 and 30, colours at 42 and UVs at 62.
        Dim attach As New ATTACH(file, 206, FileTypes.Raw, True)
        Assert.Equal(0, attach.Normal.Count)
        Assert.Equal(4.0F, attach.Vertex(3).X)
        Assert.Equal(0, attach.Material.Size)
        With attach.Mesh(0)
            ' The top bits of a mesh's first UShort pick the poly type and the rest give MatID:
            ' &HC001 is strips with material 1, 0 is triangles, &H8002 is Bad.
            Assert.Equal(1, .MatID)
            ' Each strip starts with its index count in a byte, then a zero byte.
            Assert.Equal(2, .Poly.Strips.Count)
            Assert.Equal({1US, 2US, 3US, 0US}, .Poly.Strips(1).Indices)
            Assert.Equal(0, .UV.Count)
        End With
        With attach.Mesh(1)
            Assert.Equal(PolyTypes.Triangles, .Poly.type)
            Assert.Equal({1US, 2US, 3US}, .Poly.Triangles(1).Indices)
            Assert.Equal(6, .UV.Count)
        End With
        With attach.Mesh(2)
            Assert.Equal(PolyTypes.Bad, .Poly.type)
            Assert.Equal(5, .Poly.Strips(0).StripTotal)
            ' The mesh's colour pointer, 42, gives one colour per index of its five-index strip.
            Assert.Equal(5, .VColor.Count)
            Assert.Equal(&HFF000005, .VColor(4).ToArgb)
        End With
    End Sub

    <Fact>
    Public Sub SaveWritesBackOnlyWhatChanged()
        ' The material is at 0 (texture ID at 12), the attach at 20 and the root at 64, with
        ' position, rotation and scale at 64 + 8, 64 + 20 and 64 + 32.
        Dim file() As Byte = MaterialModel(0)
        Dim before() As Byte = file.Clone
        Dim root As New SAModel.OBJECT(file, 64, FileTypes.Raw, Nothing, False)
        root.Position(1) = 5.5F
        root.Rotation(2) = &H1234
        root.Scale(0) = 2.0F
        root.Attach.Material(0).Diffuse = Drawing.Color.FromArgb(&H11223344)
        root.Attach.Material(0).TexID = 7
        ' Save writes into the given array and returns that same array.
        Assert.Same(file, root.Save(file))
        Assert.Same(file, root.Attach.Material(0).Save(file))
        Dim changed As New List(Of Integer)
        For i As Integer = 0 To file.Length - 1
            If file(i) <> before(i) Then changed.Add(i)
        Next
        ' Only bytes whose values differ appear: 2.0 to 5.5 changes one byte, &H1234 the low two,
        ' 1.0 to 2.0 the top two, and texture ID 3 to 7 one.
        Assert.Equal({0, 1, 2, 3, 12, 64 + 14, 64 + 28, 64 + 29, 64 + 34, 64 + 35}, changed)
        Assert.Equal(5.5F, BitConverter.ToSingle(file, 64 + 12))
        Assert.Equal(&H1234, BitConverter.ToInt32(file, 64 + 28))
        Assert.Equal(2.0F, BitConverter.ToSingle(file, 64 + 32))
        Assert.Equal(&H11223344, BitConverter.ToInt32(file, 0))
        Assert.Equal(7, file(12))
    End Sub

End Class
