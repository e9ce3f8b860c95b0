''' <summary>
''' Edits the materials of the selected object in Form1: the texture index, the diffuse and specular
''' colours, and two flag bits in UVClamp. NewLevel builds one thumbnail per entry in
''' Form1.TextureBmps. UpdateData lists the materials of Form1.objects(Form1.selected), and
''' selecting an entry makes MatID_SelectedIndexChanged copy that material into the controls. The
''' other handlers write control values straight back into the shared material and call
''' Form1.Invalidate to redraw. The updating flag is raised while controls are filled from data, so
''' those writes do not echo back into the material.
''' </summary>
Public Class MatEdit
    ''' <summary>
    ''' True while no material is loaded, so the change handlers ignore events until one is.
    ''' </summary>
    Dim updating As Boolean = True

    ''' <summary>
    ''' Call this after Form1's texture lists change. Thumbnails and list items are added in the
    ''' same order as TextureBmps, so a TexID value indexes ImageList1.Images, ListView1.Items and
    ''' TextureBmps alike. With no textures, TexID.Maximum becomes -1.
    ''' </summary>
    Friend Sub NewLevel()
        TexID.Maximum = Form1.Textures.Count - 1
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        ImageList1.Images.Clear()
        Dim i As Integer = 0
        For Each t As BMPInfo In Form1.TextureBmps
            Dim b As New Bitmap(ImageList1.ImageSize.Width, ImageList1.ImageSize.Height)
            Dim g As Graphics = Graphics.FromImage(b)
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            Dim w As Integer = t.image.Width
            Dim h As Integer = t.image.Height
            ' Shrinks the image to fit the thumbnail while keeping its aspect ratio. For example,
            ' a 256x128 image in a 64x64 box gets w = 64 and h = 128 * (64 / 256) = 32, and the
            ' loop ends. If clamping the width still leaves the height too large, the next pass
            ' clamps the height and rescales the width from the original size.
            While (h > b.Height) Or (w > b.Width)
                If w > b.Width Then
                    w = b.Width
                    h = t.image.Height * (b.Width / t.image.Width)
                ElseIf h > b.Height Then
                    h = b.Height
                    w = t.image.Width * (b.Height / t.image.Height)
                End If
            End While
            ' Centres the scaled image. In the 64x32 example the offsets are (64 - 64) / 2 = 0 and
            ' (64 - 32) / 2 = 16.
            g.DrawImage(t.image, CInt((b.Width - w) / 2), CInt((b.Height - h) / 2), w, h)
            g.Dispose()
            ImageList1.Images.Add(b)
            ListView1.Items.Add(t.name, i)
            i += 1
        Next
        ListView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Clears the list and raises updating before the Attach check. An object with no Attach
    ''' therefore leaves the editing handlers blocked. List position i is material index i, and each
    ''' entry is shown as its origaddr in hex.
    ''' </summary>
    Friend Sub UpdateData()
        MatID.Items.Clear()
        updating = True
        If Form1.objects(Form1.selected).Attach Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To Form1.objects(Form1.selected).Attach.MaterialTotal - 1
            MatID.Items.Add(Hex(Form1.objects(Form1.selected).Attach.Material.Mat(i).origaddr))
        Next
        TexID.Maximum = Form1.Textures.Count - 1
        ' Selecting index 0 raises MatID_SelectedIndexChanged, which loads the controls and clears
        ' updating. With zero materials, updating stays True.
        If MatID.Items.Count > 0 Then
            MatID.SelectedIndex = 0
        End If
    End Sub

    Private Sub MatID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MatID.SelectedIndexChanged
        If MatID.SelectedIndex = -1 Then
            Exit Sub
        End If
        updating = True
        ' Clamping keeps a stored texture ID above the loaded range from being rejected by the
        ' NumericUpDown.
        TexID.Value = Math.Min(CDec(Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).TexID), TexID.Maximum)
        DiffuseColor.BackColor = Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Diffuse
        DiffuseAlpha.Value = DiffuseColor.BackColor.A
        DiffuseRed.Value = DiffuseColor.BackColor.R
        DiffuseGreen.Value = DiffuseColor.BackColor.G
        DiffuseBlue.Value = DiffuseColor.BackColor.B
        SpecularColor.BackColor = Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Specular
        SpecularAlpha.Value = SpecularColor.BackColor.A
        SpecularRed.Value = SpecularColor.BackColor.R
        SpecularGreen.Value = SpecularColor.BackColor.G
        SpecularBlue.Value = SpecularColor.BackColor.B
        ' Bit 64 (&H40) of UVClamp drives Spheremap and bit 16 (&H10) drives Alphamap. The
        ' handlers below set or clear only their own bit.
        Spheremap.Checked = (Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp And 64) <> 0
        Alphamap.Checked = (Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp And 16) <> 0
        ' Cleared only after every control is set. Otherwise, setting DiffuseAlpha alone would
        ' fire DiffuseChanged and store the new alpha mixed with the previous material's RGB.
        updating = False
    End Sub

    ''' <summary>
    ''' This handler has no updating check. Loading a material therefore also stores the shown,
    ''' possibly clamped, index back into it and redraws. With no material selected it only shows
    ''' the texture.
    ''' </summary>
    Private Sub TexID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TexID.ValueChanged
        If TexID.Value = -1 Then
            Exit Sub
        End If
        TexImg.Image = Me.ImageList1.Images(CInt(TexID.Value))
        TexName.Text = Form1.TextureBmps(CInt(TexID.Value)).name
        ' CByte throws OverflowException for a value above 255.
        If MatID.SelectedIndex > -1 Then Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).TexID = CByte(TexID.Value)
        Form1.Invalidate()
    End Sub

    Private Sub Spheremap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Spheremap.CheckedChanged
        If updating Then Exit Sub
        If (Spheremap.Checked) Then
            Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp = CByte(Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp Or 64)
        Else
            ' &HBF clears bit 64 and keeps every other bit of UVClamp.
            Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp = CByte(Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp And &HBF)
        End If
        Form1.Invalidate()
    End Sub

    Private Sub DiffuseChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiffuseAlpha.ValueChanged, DiffuseRed.ValueChanged, DiffuseGreen.ValueChanged, DiffuseBlue.ValueChanged
        If updating Then Exit Sub
        ' Any one of the four channel controls rebuilds the whole colour from all four current
        ' values.
        Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Diffuse = Color.FromArgb(CInt(DiffuseAlpha.Value), CInt(DiffuseRed.Value), CInt(DiffuseGreen.Value), CInt(DiffuseBlue.Value))
        DiffuseColor.BackColor = Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Diffuse
        Form1.Invalidate()
    End Sub

    Private Sub SpecularChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpecularAlpha.ValueChanged, SpecularRed.ValueChanged, SpecularGreen.ValueChanged, SpecularBlue.ValueChanged
        If updating Then Exit Sub
        Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Specular = Color.FromArgb(CInt(SpecularAlpha.Value), CInt(SpecularRed.Value), CInt(SpecularGreen.Value), CInt(SpecularBlue.Value))
        SpecularColor.BackColor = Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Specular
        Form1.Invalidate()
    End Sub

    Private Sub Alphamap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Alphamap.CheckedChanged
        If updating Then Exit Sub
        If (Alphamap.Checked) Then
            Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp = CByte(Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp Or 16)
        Else
            ' &HEF clears bit 16 and keeps every other bit.
            Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp = CByte(Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).UVClamp And &HEF)
        End If
        Form1.Invalidate()
    End Sub

    Private Sub DiffuseColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiffuseColor.Click
        ' Blocks the dialog while no material is loaded, since MatID.SelectedIndex could then be
        ' -1.
        If updating Then Exit Sub
        Dim d As New ColorDialog With {.AllowFullOpen = True, .AnyColor = True, .Color = Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Diffuse, .FullOpen = True}
        With d
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The material already gets the dialog colour directly. Raising updating stops
                ' each of the four channel assignments from firing DiffuseChanged with partly
                ' updated values.
                updating = True
                Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Diffuse = .Color
                DiffuseColor.BackColor = .Color
                DiffuseAlpha.Value = .Color.A
                DiffuseRed.Value = .Color.R
                DiffuseGreen.Value = .Color.G
                DiffuseBlue.Value = .Color.B
                updating = False
            End If
        End With
    End Sub

    Private Sub SpecularColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecularColor.Click
        If updating Then Exit Sub
        Dim d As New ColorDialog With {.AllowFullOpen = True, .AnyColor = True, .Color = Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Specular, .FullOpen = True}
        With d
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Same guard as the diffuse dialog, so SpecularChanged does not run four times
                ' with mixed channels.
                updating = True
                Form1.objects(Form1.selected).Attach.Material.Mat(MatID.SelectedIndex).Specular = .Color
                SpecularColor.BackColor = .Color
                SpecularAlpha.Value = .Color.A
                SpecularRed.Value = .Color.R
                SpecularGreen.Value = .Color.G
                SpecularBlue.Value = .Color.B
                updating = False
            End If
        End With
    End Sub

    Private Sub MatEdit_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Opacity = 1
    End Sub

    Private Sub MatEdit_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Half opacity while another window is active, so the model view behind stays visible.
        Me.Opacity = 0.5
    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        ' The item index equals the texture index because of the order used in NewLevel. Setting
        ' Value runs TexID_ValueChanged, which shows the texture and stores it in the material.
        TexID.Value = ListView1.SelectedIndices(0)
    End Sub
End Class
