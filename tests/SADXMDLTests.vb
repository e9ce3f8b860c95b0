Imports System.Drawing
Imports System.IO

''' <summary>
''' Drives the program's own default instances of Form1 and its tool windows.
''' </summary>
Public Class SADXMDLTests

    ''' <summary>
    ''' These are the program's default form instances, which persist from one test to the next, so
    ''' each test opens its own file rather than relying on an earlier test's state.
    ''' </summary>
    Private Shared ReadOnly Property Forms As SADXMDL.My.MyProject.MyForms
        Get
            Return SADXMDL.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Shows Form1 with its tool windows, as the program starts, then writes bytes to a file of that
    ''' name and opens it at address. Returns the file's path.
    ''' </summary>
    Private Shared Function Open(ByVal bytes() As Byte, ByVal name As String, ByVal address As String, Optional ByVal animation As Boolean = False) As String
        Dim filename As String = Path.Combine(TempFolder(), name)
        File.WriteAllBytes(filename, bytes)
        ' Show comes first so that Form1_Load has placed and shown the tool windows before
        ' OpenFile fills their controls.
        Forms.Form1.Show()
        Forms.Form1.OpenFile(filename, address, animation)
        Return filename
    End Function

    <Fact>
    Public Sub OpeningRawModelFillsTreeToolWindowsAndView()
        Dim filename As String = Open(RawModel, "model.nj", "146")
        Assert.Same(Forms.Form1, Forms.MatEdit.Owner)
        Assert.True(Forms.Form3.Visible)
        With Forms.Form1
            Assert.True(.levelloaded)
            ' RawModel is opened as Raw, so pointers are plain offsets; &H17A is the root's child,
            ' not its sibling, because its node sits under the root's node.
            Assert.Equal({&H146UI, &H17AUI}, .objects.Select(Function(o) o.origaddr))
            Assert.Same(.treenodes(0), Forms.Treeview.TreeView1.Nodes.Cast(Of Object).Single)
            Assert.Same(.treenodes(1), .treenodes(0).Nodes(0))
        End With
        Assert.Equal({"146", "11A", "5", "A2", "DE", "2", "6A", "2", "0"},
                     {Forms.Form3.SEGAddr.Text, Forms.Form3.ATTACHAddr.Text, Forms.Form3.VertCount.Text, Forms.Form3.VertAddr.Text, Forms.Form3.NormalAddr.Text,
                      Forms.Form3.MeshCount.Text, Forms.Form3.MeshAddr.Text, Forms.Form3.MatCount.Text, Forms.Form3.AnimAddr.Text})
        Assert.Equal("2", Forms.SEGEdit.YPosition.Text)

        ' The red mesh is drawn in its material's diffuse colour, made opaque.
        Using b As New Bitmap(Forms.Form1.Width, Forms.Form1.Height)
            ' DrawToBitmap raises Paint, which draws the red mesh's lines in diffuse &HFF8000 with
            ' alpha forced to 255, so more than 100 matching pixels means the wireframe was drawn.
            Forms.Form1.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            Dim red As Integer = 0
            For x As Integer = 0 To b.Width - 1
                For y As Integer = 0 To b.Height - 1
                    If b.GetPixel(x, y) = Color.FromArgb(255, 255, 128, 0) Then red += 1
                Next
            Next
            Assert.True(red > 100)
        End Using

        ' An address that is not hex opens nothing.
        Dim objects As List(Of SAModel.OBJECT) = Forms.Form1.objects
        ' TryParse rejects "13G" at the G and also rejects the empty string, so both calls return
        ' before any field changes, even with animation True, and objects stays the same list.
        Forms.Form1.OpenFile(filename, "13G", False)
        Forms.Form1.OpenFile(filename, "", True)
        Assert.Same(objects, Forms.Form1.objects)
    End Sub

    <Fact>
    Public Sub OpeningPEFileLaysOutItsSections()
        Open(PEFile, "game.exe", "401040")
        ' ".exe" selects EXE, so "401040" becomes &H1040, an address in the image laid out by
        ' CopySections rather than in the file; the child's &H1074 is in the same image.
        Assert.Equal({&H1040UI, &H1074UI}, Forms.Form1.objects.Select(Function(o) o.origaddr))
        Assert.Equal({"1040", "1014", "1", "1000"}, {Forms.Form3.SEGAddr.Text, Forms.Form3.ATTACHAddr.Text, Forms.Form3.MatCount.Text, Forms.Form3.MatAddr.Text})
        Assert.Equal(&H10, Forms.MatEdit.DiffuseRed.Value)
    End Sub

    <Fact>
    Public Sub SelectingNodeAndEditingInSEGEdit()
        Open(RawModel, "model.nj", "146")
        Forms.Treeview.TreeView1.SelectedNode = Forms.Form1.treenodes(1)
        Assert.Equal(1, Forms.Form1.selected)
        ' These are the values the test expects Form3 to show for the child at &H17A, which has no
        ' vertices.
        Assert.Equal({"17A", "1", "0"}, {Forms.Form3.SEGAddr.Text, Forms.Form3.ModelIndex.Text, Forms.Form3.VertCount.Text})
        Assert.Equal({"3", "4000"}, {Forms.SEGEdit.XPosition.Text, Forms.SEGEdit.YRotation.Text})

        Dim obj As SAModel.OBJECT = Forms.Form1.objects(1)
        Forms.SEGEdit.ZPosition.Text = "-2.5"
        Forms.SEGEdit.XRotation.Text = "1F00"
        ' The test expects the unparsable "two" to mark the box in Salmon and leave Position(1) at
        ' 0, while the valid Z position and hex rotation do reach obj.
        Forms.SEGEdit.YPosition.Text = "two"
        Assert.Equal(Color.Salmon, Forms.SEGEdit.YPosition.BackColor)
        Assert.Equal({0.0F, -2.5F}, {obj.Position(1), obj.Position(2)})
        Assert.Equal(&H1F00, obj.Rotation(0))
        Forms.SEGEdit.CheckBox1.Checked = True
        ' The test expects that with CheckBox1 checked a new X scale is copied to the other two
        ' axes, both in the text boxes and in obj.Scale.
        Forms.SEGEdit.XScale.Text = "2"
        Assert.Equal("2", Forms.SEGEdit.ZScale.Text)
        Assert.Equal({2.0F, 2.0F, 2.0F}, obj.Scale)
        ' Selecting a part with the box checked keeps its own Y and Z scale.
        Forms.Form1.objects(0).Scale(2) = 5
        Forms.Treeview.TreeView1.SelectedNode = Forms.Form1.treenodes(0)
        Assert.Equal({1.0F, 1.0F, 5.0F}, Forms.Form1.objects(0).Scale)
        Forms.SEGEdit.CheckBox1.Checked = False
    End Sub

    <Fact>
    Public Sub OpeningAnimationAndSteppingFrames()
        Open(Hierarchy, "anim.raw", "9C", True)
        Assert.Equal(3, Forms.Form1.objects.Count)
        Assert.Equal({"9C", "10", "D0", "0", "F0"}, {Forms.Form3.AnimAddr.Text, Forms.Form3.FrameCount.Text, Forms.Form3.PosAddr.Text, Forms.Form3.RotAddr.Text, Forms.Form3.SclAddr.Text})
        Forms.Form1.NextFrameToolStripMenuItem.PerformClick()
        ' The Next step is (0 + 1) Mod 10 = 1; each Previous step adds framecount - 1 = 9, so 1
        ' goes to 0 and then to 9, and Next takes 9 back to (9 + 1) Mod 10 = 0.
        Assert.Equal(1, Forms.Form1.animframe)
        ' Frame 1 lies between keys, so it has no address.
        Assert.Equal("0", Forms.Form3.PosAddr.Text)
        Forms.Form1.PreviousFrameToolStripMenuItem.PerformClick()
        Forms.Form1.PreviousFrameToolStripMenuItem.PerformClick()
        Assert.Equal(9, Forms.Form1.animframe)
        Forms.Form1.NextFrameToolStripMenuItem.PerformClick()
        Assert.Equal(0, Forms.Form1.animframe)
        ' The child is the second animated object; its noanimate sibling has no tracks.
        Forms.Treeview.TreeView1.SelectedNode = Forms.Form1.treenodes(1)
        Assert.Equal({"0", "110"}, {Forms.Form3.PosAddr.Text, Forms.Form3.SclAddr.Text})
        Forms.Treeview.TreeView1.SelectedNode = Forms.Form1.treenodes(2)
        Assert.Equal({"0", "0"}, {Forms.Form3.PosAddr.Text, Forms.Form3.SclAddr.Text})
    End Sub

    <Fact>
    Public Sub TexturesAndMaterialEdits()
        Dim folder As String = TempFolder()
        Using a As New Bitmap(16, 16), b As New Bitmap(200, 400)
            a.Save(Path.Combine(folder, "a.png"), Imaging.ImageFormat.Png)
            b.Save(Path.Combine(folder, "b.bmp"), Imaging.ImageFormat.Bmp)
        End Using
        Open(RawModel, "model.nj", "146")
        Forms.Form1.LoadTextures({Path.Combine(folder, "a.png"), Path.Combine(folder, "b.bmp")})
        Assert.Equal({"a", "b"}, Forms.MatEdit.ListView1.Items.Cast(Of Windows.Forms.ListViewItem).Select(Function(i) i.Text))
        Assert.Equal(2, Forms.MatEdit.ImageList1.Images.Count)
        Assert.Same(Forms.Form1.TextureBmps, Forms.Form1.Textures)

        Dim material As SAModel.MATERIAL = Forms.Form1.objects(0).Attach.Material
        Forms.MatEdit.TexID.Value = 1
        ' The test expects TexID to be written straight into the selected material and TexName to
        ' show the loaded texture's file name without its extension.
        Assert.Equal(1, material(0).TexID)
        Assert.Equal("b", Forms.MatEdit.TexName.Text)
        Forms.MatEdit.DiffuseGreen.Value = 10
        Forms.MatEdit.SpecularAlpha.Value = 20
        Assert.Equal(Color.FromArgb(0, 255, 10, 0), material(0).Diffuse)
        Assert.Equal(Color.FromArgb(20, 0, 0, 255), material(0).Specular)
        Forms.MatEdit.Spheremap.Checked = True
        Forms.MatEdit.Alphamap.Checked = True
        Assert.Equal(&H70, material(0).UVClamp)
        Forms.MatEdit.Spheremap.Checked = False
        Forms.MatEdit.Alphamap.Checked = False
        Assert.Equal(&H20, material(0).UVClamp)

        ' A stored index past the loaded textures shows the last one.
        material(1).TexID = 5
        Forms.MatEdit.MatID.SelectedIndex = 1
        Assert.Equal(1, Forms.MatEdit.TexID.Value)

        ' With a part without an attach selected, the material controls change nothing.
        Forms.Treeview.TreeView1.SelectedNode = Forms.Form1.treenodes(1)
        Forms.MatEdit.TexID.Value = 0
        Assert.Equal("a", Forms.MatEdit.TexName.Text)
        Forms.MatEdit.DiffuseRed.Value = 1
        ' Reflection calls the protected OnClick, as a click on DiffuseColor would; with no attach
        ' selected, the test only requires that this does not throw.
        GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.MatEdit.DiffuseColor, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub SaveWritesEditsBackIntoRawAndPEFiles()
        Dim expected() As Byte = RawModel()
        Dim filename As String = Open(expected, "model.nj", "146")
        Edit()
        ' expected mirrors Edit: OBJECT.Save writes Position(0) at origaddr + 8 and Rotation(1) at
        ' origaddr + 20 + 4.
        BitConverter.GetBytes(9.0F).CopyTo(expected, &H146 + 8)
        BitConverter.GetBytes(&H100).CopyTo(expected, &H146 + 24)
        ' The first material is at offset 0 in the raw file, so the test expects the colour at
        ' byte 0 and texture 2 at byte 12.
        BitConverter.GetBytes(&H11223344).CopyTo(expected, 0)
        expected(12) = 2
        Forms.Form1.SaveFile()
        Assert.Equal(expected, File.ReadAllBytes(filename))

        expected = PEFile()
        filename = Open(expected, "game.exe", "401040")
        Edit()
        ' The same edits land &H200 bytes lower in the file than in the image: root &H1040 becomes
        ' &H240 and the material at &H1000 becomes &H200, because SaveFile copies each section
        ' back to its file offset.
        BitConverter.GetBytes(9.0F).CopyTo(expected, &H240 + 8)
        BitConverter.GetBytes(&H100).CopyTo(expected, &H240 + 24)
        BitConverter.GetBytes(&H11223344).CopyTo(expected, &H200)
        expected(&H20C) = 2
        Forms.Form1.SaveFile()
        Assert.Equal(expected, File.ReadAllBytes(filename))
    End Sub

    <Fact>
    Public Sub MaterialEditThroughSharedAttachIsSaved()
        ' No textures, so that loading the material keeps its texture index. The child points at
        ' the root's attach too, and comes last.
        Forms.Form1.LoadTextures({})
        ' The child's attach pointer at 116 + 4 is set to 20, the root's attach. OpenFile gives
        ' both objects one shared ATTACH, so when SaveFile reaches the child last, it writes the
        ' edited material again instead of overwriting it with an unedited copy.
        Dim expected() As Byte = MaterialModel(0)
        BitConverter.GetBytes(20).CopyTo(expected, 116 + 4)
        Dim filename As String = Open(expected, "shared.raw", "40")
        Assert.Equal(0, Forms.Form1.selected)
        Forms.MatEdit.DiffuseGreen.Value = 200
        ' The test expects the green channel of DiffuseGreen at byte 1 of the material.
        expected(1) = 200
        Forms.Form1.SaveFile()
        Assert.Equal(expected, File.ReadAllBytes(filename))
    End Sub

    ''' <summary>
    ''' Moves and turns the root, and gives its first material a colour and texture 2.
    ''' </summary>
    Private Shared Sub Edit()
        With Forms.Form1.objects(0)
            .Position(0) = 9
            .Rotation(1) = &H100
            .Attach.Material(0).Diffuse = Color.FromArgb(&H11223344)
            .Attach.Material(0).TexID = 2
        End With
    End Sub

End Class
