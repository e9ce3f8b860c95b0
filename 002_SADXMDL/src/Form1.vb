Imports System.IO

Public Class Form1
    ''' <summary>
    ''' The open model's objects in GetObjects order, and one tree node each, in the same order.
    ''' selected is an index into both.
    ''' </summary>
    Friend objects As List(Of SAModel.[OBJECT])
    Friend treenodes As List(Of TreeNode)
    Friend selected As Integer
    ''' <summary>
    ''' The open animation, or Nothing while a plain model is open.
    ''' </summary>
    Friend anim As Animation
    Friend animframe As Integer
    Friend levelloaded As Boolean
    Friend TextureBmps As New List(Of BMPInfo)
    ''' <summary>
    ''' The same list as TextureBmps.
    ''' </summary>
    Friend ReadOnly Property Textures As List(Of BMPInfo)
        Get
            Return TextureBmps
        End Get
    End Property

    ''' <summary>
    ''' The opened file's name and bytes, and the bytes that its pointers index: the same array
    ''' unless the file is a PE file, whose sections are laid out at their addresses.
    ''' </summary>
    Dim filename As String
    Dim filebytes() As Byte
    Dim image() As Byte
    ''' <summary>
    ''' Pixels to a model unit, chosen when something opens so that it fits the window.
    ''' </summary>
    Dim viewscale As Single = 1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ResizeRedraw = True
        ' The tool windows stand in two columns to the right of the view.
        Dim x As Integer = Right, y As Integer = Top
        For Each f As Form In {Treeview, MatEdit, SEGEdit, Form3}
            f.StartPosition = FormStartPosition.Manual
            f.Location = New Point(x, y)
            f.Show(Me)
            y += f.Height
            If f Is MatEdit Then x += f.Width : y = Top
        Next
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenModelToolStripMenuItem.Click, OpenAnimationToolStripMenuItem.Click
        Dim d As New OpenFileDialog
        If d.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        OpenFile(d.FileName, InputBox("Address (hex):", "Open"), sender Is OpenAnimationToolStripMenuItem)
    End Sub

    ''' <summary>
    ''' Opens the model, or the animation, at address: hex, as the file's own pointers give it. The
    ''' extension gives the FileTypes: .exe EXE, .dll DLL, .bin BIN (Dreamcast), any other Raw. An
    ''' empty or non-hex address opens nothing and leaves what was open.
    ''' </summary>
    Friend Sub OpenFile(ByVal name As String, ByVal address As String, ByVal animation As Boolean)
        Dim addr As UInt32
        If Not UInt32.TryParse(address, Globalization.NumberStyles.HexNumber, Nothing, addr) Then Exit Sub
        Dim type As Helpers.FileTypes = Helpers.FileTypes.Raw
        Select Case Path.GetExtension(name).ToLowerInvariant
            Case ".exe"
                type = Helpers.FileTypes.EXE
            Case ".dll"
                type = Helpers.FileTypes.DLL
            Case ".bin"
                type = Helpers.FileTypes.BIN
        End Select
        Dim bytes() As Byte = File.ReadAllBytes(name)
        Dim img() As Byte = bytes
        If type = Helpers.FileTypes.EXE Or type = Helpers.FileTypes.DLL Then img = CopySections(bytes, Nothing)
        Dim newanim As Animation = Nothing
        If animation Then newanim = New Animation(img, addr - type, type, type = Helpers.FileTypes.BIN)
        Dim root As SAModel.[OBJECT] = If(animation, newanim.Model, New SAModel.[OBJECT](img, addr - type, type, Nothing, type = Helpers.FileTypes.BIN))

        filename = name
        filebytes = bytes
        image = img
        anim = newanim
        objects = root.GetObjects
        ' Objects whose attach pointers are the same share the first one's ATTACH, so that an
        ' edit made through any of them shows on all and is saved.
        For Each obj As SAModel.[OBJECT] In objects.Where(Function(o) o.Attach IsNot Nothing)
            obj.Attach = objects.First(Function(o) o.Attach IsNot Nothing AndAlso o.Attach.origaddr = obj.Attach.origaddr).Attach
        Next
        selected = 0
        animframe = 0
        treenodes = New List(Of TreeNode)
        Treeview.TreeView1.Nodes.Clear()
        For Each obj As SAModel.[OBJECT] In objects
            Dim node As New TreeNode(Hex(obj.origaddr))
            treenodes.Add(node)
            ' A parent comes before its children in objects, so its node is already there.
            If obj.Parent Is Nothing Then
                Treeview.TreeView1.Nodes.Add(node)
            Else
                treenodes(objects.IndexOf(obj.Parent)).Nodes.Add(node)
            End If
        Next
        Treeview.TreeView1.ExpandAll()
        levelloaded = True
        Form3.UpdateControls()
        Form3.UpdateAnimControls()
        SEGEdit.UpdateControls()

        Dim extent As Single = 0
        For Each points As PointF() In GetPoints()
            For Each p As PointF In points
                extent = Math.Max(extent, Math.Max(Math.Abs(p.X), Math.Abs(p.Y)))
            Next
        Next
        viewscale = If(extent = 0, 1, Math.Min(ClientSize.Width, ClientSize.Height) * 0.45 / extent)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Copies each section of a PE file between its FSize raw bytes at FAddr in the file and VAddr
    ''' in the laid-out image: into a new image when img is Nothing, else back into the file. The
    ''' PE header starts at the offset held at &amp;H3C, and the section table follows its 24 bytes
    ''' and the optional header.
    ''' </summary>
    Private Shared Function CopySections(ByVal bytes() As Byte, ByVal img() As Byte) As Byte()
        Dim load As Boolean = img Is Nothing
        If load Then img = New Byte() {}
        Dim pe As Integer = BitConverter.ToInt32(bytes, &H3C)
        Dim table As Integer = pe + 24 + BitConverter.ToUInt16(bytes, pe + 20)
        For i As Integer = 0 To BitConverter.ToUInt16(bytes, pe + 6) - 1
            Dim sect As Integer = table + i * SectOffs.Size
            Dim vaddr As Integer = BitConverter.ToInt32(bytes, sect + SectOffs.VAddr)
            Dim faddr As Integer = BitConverter.ToInt32(bytes, sect + SectOffs.FAddr)
            Dim fsize As Integer = BitConverter.ToInt32(bytes, sect + SectOffs.FSize)
            If load Then
                Dim size As Integer = vaddr + Math.Max(fsize, BitConverter.ToInt32(bytes, sect + SectOffs.VSize))
                If size > img.Length Then ReDim Preserve img(size - 1)
                Array.Copy(bytes, faddr, img, vaddr, fsize)
            Else
                Array.Copy(img, vaddr, bytes, faddr, fsize)
            End If
        Next
        Return img
    End Function

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveFile()
    End Sub

    ''' <summary>
    ''' Writes every object and its attach's materials back into the bytes that were read, and
    ''' those over the opened file. With nothing open it does nothing.
    ''' </summary>
    Friend Sub SaveFile()
        If Not levelloaded Then Exit Sub
        For Each obj As SAModel.[OBJECT] In objects
            obj.Save(image)
            If obj.Attach Is Nothing Then Continue For
            For i As Integer = 0 To obj.Attach.MaterialTotal - 1
                obj.Attach.Material.Mat(i).Save(image)
            Next
        Next
        If image IsNot filebytes Then CopySections(filebytes, image)
        File.WriteAllBytes(filename, filebytes)
    End Sub

    Private Sub LoadTexturesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTexturesToolStripMenuItem.Click
        Dim d As New OpenFileDialog With {.Multiselect = True, .Filter = "Images|*.png;*.bmp;*.gif;*.jpg"}
        If d.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then LoadTextures(d.FileNames)
    End Sub

    ''' <summary>
    ''' Replaces the textures with one per image file, in the order given, named by the file's name
    ''' without its extension.
    ''' </summary>
    Friend Sub LoadTextures(ByVal files() As String)
        TextureBmps.Clear()
        For Each f As String In files
            TextureBmps.Add(New BMPInfo With {.name = Path.GetFileNameWithoutExtension(f), .image = New Bitmap(f)})
        Next
        MatEdit.NewLevel()
        If levelloaded Then MatEdit.UpdateData()
    End Sub

    Private Sub FrameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextFrameToolStripMenuItem.Click, PreviousFrameToolStripMenuItem.Click
        If anim Is Nothing Then Exit Sub
        ' Wraps within 0 to framecount - 1; a step back adds framecount - 1.
        animframe = (animframe + If(sender Is NextFrameToolStripMenuItem, 1, anim.framecount - 1)) Mod anim.framecount
        Form3.UpdateAnimControls()
        Invalidate()
    End Sub

    ' The view is a wireframe drawn with GDI+, in place of a 3D renderer: each triangle, quad,
    ' strip triangle and Bad poly is drawn as lines in its material's diffuse colour, made opaque.
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not levelloaded Then Exit Sub
        Dim points As List(Of PointF()) = GetPoints()
        For i As Integer = 0 To objects.Count - 1
            If objects(i).Attach Is Nothing Then Continue For
            ' Centred in the window, with Y up.
            Dim p() As PointF = Array.ConvertAll(points(i), Function(v) New PointF(ClientSize.Width / 2 + v.X * viewscale, ClientSize.Height / 2 - v.Y * viewscale))
            For m As Integer = 0 To objects(i).Attach.Mesh.Count - 1
                With objects(i).Attach.Mesh(m)
                    Using pen As New Pen(Color.FromArgb(255, objects(i).Attach.Material(.MatID).Diffuse))
                        For Each t As POLY.Triangle In .Poly.Triangles
                            e.Graphics.DrawPolygon(pen, {p(t.Indices(0)), p(t.Indices(1)), p(t.Indices(2))})
                        Next
                        For Each q As POLY.Quad In .Poly.Quads
                            e.Graphics.DrawPolygon(pen, {p(q.Indices(0)), p(q.Indices(1)), p(q.Indices(2)), p(q.Indices(3))})
                        Next
                        For Each s As POLY.Strip In .Poly.Strips
                            For k As Integer = 2 To s.Indices.Count - 1
                                e.Graphics.DrawPolygon(pen, {p(s.Indices(k - 2)), p(s.Indices(k - 1)), p(s.Indices(k))})
                            Next
                        Next
                    End Using
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' The open animation's tracks for objects(index), or Nothing for a noanimate object: the
    ''' animation's Data counts only the objects that are not noanimate.
    ''' </summary>
    Friend Function AnimData(ByVal index As Integer) As Animation.ModelData
        If objects(index).noanimate Then Return Nothing
        Return anim(objects.Take(index).Count(Function(o) Not o.noanimate))
    End Function

    ''' <summary>
    ''' Each object's vertices, scaled by its Scale, turned about X, then Y, then Z by its Rotation
    ''' (&amp;H10000 to a turn) and moved by its Position, then likewise by each Parent in turn; seen
    ''' from the front, X to the right and Y up, Z dropped. With an animation open, an animated
    ''' object takes its pose from its tracks at animframe, where they exist.
    ''' </summary>
    Private Function GetPoints() As List(Of PointF())
        Dim pos(objects.Count - 1)(), scl(objects.Count - 1)() As Single
        Dim rot(objects.Count - 1)() As Integer
        For i As Integer = 0 To objects.Count - 1
            pos(i) = objects(i).Position
            rot(i) = objects(i).Rotation
            scl(i) = objects(i).Scale
            If anim Is Nothing OrElse objects(i).noanimate Then Continue For
            With AnimData(i)
                If .Position IsNot Nothing Then pos(i) = .Position(animframe).position
                If .Rotation IsNot Nothing Then rot(i) = .Rotation(animframe).rotation
                If .Scale IsNot Nothing Then scl(i) = .Scale(animframe).scale
            End With
        Next
        Dim result As New List(Of PointF())
        For Each obj As SAModel.[OBJECT] In objects
            Dim v(If(obj.Attach Is Nothing, 0, obj.Attach.Vertex.Count) - 1)() As Double
            For j As Integer = 0 To v.Length - 1
                v(j) = {obj.Attach.Vertex(j).X, obj.Attach.Vertex(j).Y, obj.Attach.Vertex(j).Z}
            Next
            Dim o As SAModel.[OBJECT] = obj
            Do Until o Is Nothing
                Dim k As Integer = objects.IndexOf(o)
                For Each c As Double() In v
                    For a As Integer = 0 To 2
                        c(a) *= scl(k)(a)
                    Next
                    Turn(c, 1, 2, rot(k)(0))
                    Turn(c, 2, 0, rot(k)(1))
                    Turn(c, 0, 1, rot(k)(2))
                    For a As Integer = 0 To 2
                        c(a) += pos(k)(a)
                    Next
                Next
                o = o.Parent
            Loop
            result.Add(Array.ConvertAll(v, Function(c) New PointF(c(0), c(1))))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Turns c by angle (&amp;H10000 to a turn) in the plane of axes i and j, from i towards j.
    ''' </summary>
    Private Shared Sub Turn(ByVal c() As Double, ByVal i As Integer, ByVal j As Integer, ByVal angle As Integer)
        Dim r As Double = angle * Math.PI / &H8000
        Dim t As Double = c(i) * Math.Cos(r) - c(j) * Math.Sin(r)
        c(j) = c(i) * Math.Sin(r) + c(j) * Math.Cos(r)
        c(i) = t
    End Sub
End Class
