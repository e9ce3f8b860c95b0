<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MatEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MatID = New System.Windows.Forms.ComboBox()
        Me.Spheremap = New System.Windows.Forms.CheckBox()
        Me.TexName = New System.Windows.Forms.Label()
        Me.TexID = New System.Windows.Forms.NumericUpDown()
        Me.TexImg = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DiffuseBlue = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DiffuseGreen = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DiffuseRed = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DiffuseAlpha = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DiffuseColor = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SpecularBlue = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SpecularGreen = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SpecularRed = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SpecularAlpha = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SpecularColor = New System.Windows.Forms.Panel()
        Me.Alphamap = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        CType(Me.TexID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TexImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DiffuseBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiffuseGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiffuseRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiffuseAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SpecularBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpecularGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpecularRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpecularAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MatID
        '
        Me.MatID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MatID.FormattingEnabled = True
        Me.MatID.Location = New System.Drawing.Point(12, 12)
        Me.MatID.Name = "MatID"
        Me.MatID.Size = New System.Drawing.Size(121, 21)
        Me.MatID.TabIndex = 0
        '
        'Spheremap
        '
        Me.Spheremap.AutoSize = True
        Me.Spheremap.Location = New System.Drawing.Point(261, 12)
        Me.Spheremap.Name = "Spheremap"
        Me.Spheremap.Size = New System.Drawing.Size(84, 17)
        Me.Spheremap.TabIndex = 5
        Me.Spheremap.Text = "Sphere Map"
        Me.Spheremap.UseVisualStyleBackColor = True
        '
        'TexName
        '
        Me.TexName.AutoSize = True
        Me.TexName.Location = New System.Drawing.Point(113, 196)
        Me.TexName.Name = "TexName"
        Me.TexName.Size = New System.Drawing.Size(39, 13)
        Me.TexName.TabIndex = 4
        Me.TexName.Text = "Label1"
        '
        'TexID
        '
        Me.TexID.Location = New System.Drawing.Point(113, 173)
        Me.TexID.Name = "TexID"
        Me.TexID.Size = New System.Drawing.Size(128, 20)
        Me.TexID.TabIndex = 3
        '
        'TexImg
        '
        Me.TexImg.Location = New System.Drawing.Point(113, 39)
        Me.TexImg.Name = "TexImg"
        Me.TexImg.Size = New System.Drawing.Size(128, 128)
        Me.TexImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TexImg.TabIndex = 1
        Me.TexImg.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DiffuseBlue)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.DiffuseGreen)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.DiffuseRed)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.DiffuseAlpha)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DiffuseColor)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(95, 164)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Diffuse"
        '
        'DiffuseBlue
        '
        Me.DiffuseBlue.Location = New System.Drawing.Point(49, 134)
        Me.DiffuseBlue.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.DiffuseBlue.Name = "DiffuseBlue"
        Me.DiffuseBlue.Size = New System.Drawing.Size(38, 20)
        Me.DiffuseBlue.TabIndex = 8
        Me.DiffuseBlue.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Blue"
        '
        'DiffuseGreen
        '
        Me.DiffuseGreen.Location = New System.Drawing.Point(49, 108)
        Me.DiffuseGreen.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.DiffuseGreen.Name = "DiffuseGreen"
        Me.DiffuseGreen.Size = New System.Drawing.Size(38, 20)
        Me.DiffuseGreen.TabIndex = 6
        Me.DiffuseGreen.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Green"
        '
        'DiffuseRed
        '
        Me.DiffuseRed.Location = New System.Drawing.Point(49, 83)
        Me.DiffuseRed.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.DiffuseRed.Name = "DiffuseRed"
        Me.DiffuseRed.Size = New System.Drawing.Size(38, 20)
        Me.DiffuseRed.TabIndex = 4
        Me.DiffuseRed.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Red"
        '
        'DiffuseAlpha
        '
        Me.DiffuseAlpha.Location = New System.Drawing.Point(49, 57)
        Me.DiffuseAlpha.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.DiffuseAlpha.Name = "DiffuseAlpha"
        Me.DiffuseAlpha.Size = New System.Drawing.Size(38, 20)
        Me.DiffuseAlpha.TabIndex = 2
        Me.DiffuseAlpha.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Alpha"
        '
        'DiffuseColor
        '
        Me.DiffuseColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DiffuseColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DiffuseColor.Location = New System.Drawing.Point(7, 20)
        Me.DiffuseColor.Name = "DiffuseColor"
        Me.DiffuseColor.Size = New System.Drawing.Size(32, 32)
        Me.DiffuseColor.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SpecularBlue)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.SpecularGreen)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.SpecularRed)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.SpecularAlpha)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.SpecularColor)
        Me.GroupBox2.Location = New System.Drawing.Point(247, 39)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(95, 164)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Specular"
        '
        'SpecularBlue
        '
        Me.SpecularBlue.Location = New System.Drawing.Point(49, 134)
        Me.SpecularBlue.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.SpecularBlue.Name = "SpecularBlue"
        Me.SpecularBlue.Size = New System.Drawing.Size(38, 20)
        Me.SpecularBlue.TabIndex = 8
        Me.SpecularBlue.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Blue"
        '
        'SpecularGreen
        '
        Me.SpecularGreen.Location = New System.Drawing.Point(49, 108)
        Me.SpecularGreen.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.SpecularGreen.Name = "SpecularGreen"
        Me.SpecularGreen.Size = New System.Drawing.Size(38, 20)
        Me.SpecularGreen.TabIndex = 6
        Me.SpecularGreen.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Green"
        '
        'SpecularRed
        '
        Me.SpecularRed.Location = New System.Drawing.Point(49, 83)
        Me.SpecularRed.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.SpecularRed.Name = "SpecularRed"
        Me.SpecularRed.Size = New System.Drawing.Size(38, 20)
        Me.SpecularRed.TabIndex = 4
        Me.SpecularRed.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Red"
        '
        'SpecularAlpha
        '
        Me.SpecularAlpha.Location = New System.Drawing.Point(49, 57)
        Me.SpecularAlpha.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.SpecularAlpha.Name = "SpecularAlpha"
        Me.SpecularAlpha.Size = New System.Drawing.Size(38, 20)
        Me.SpecularAlpha.TabIndex = 2
        Me.SpecularAlpha.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Alpha"
        '
        'SpecularColor
        '
        Me.SpecularColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpecularColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SpecularColor.Location = New System.Drawing.Point(7, 20)
        Me.SpecularColor.Name = "SpecularColor"
        Me.SpecularColor.Size = New System.Drawing.Size(32, 32)
        Me.SpecularColor.TabIndex = 0
        '
        'Alphamap
        '
        Me.Alphamap.AutoSize = True
        Me.Alphamap.Location = New System.Drawing.Point(178, 12)
        Me.Alphamap.Name = "Alphamap"
        Me.Alphamap.Size = New System.Drawing.Size(77, 17)
        Me.Alphamap.TabIndex = 8
        Me.Alphamap.Text = "Alpha Map"
        Me.Alphamap.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(128, 128)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(0, 209)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(377, 200)
        Me.ListView1.TabIndex = 18
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'MatEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 409)
        Me.ControlBox = False
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.TexImg)
        Me.Controls.Add(Me.Alphamap)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Spheremap)
        Me.Controls.Add(Me.TexName)
        Me.Controls.Add(Me.MatID)
        Me.Controls.Add(Me.TexID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "MatEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Material Editor"
        CType(Me.TexID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TexImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DiffuseBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiffuseGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiffuseRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiffuseAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.SpecularBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpecularGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpecularRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpecularAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MatID As System.Windows.Forms.ComboBox
    Friend WithEvents TexImg As System.Windows.Forms.PictureBox
    Friend WithEvents TexID As System.Windows.Forms.NumericUpDown
    Friend WithEvents TexName As System.Windows.Forms.Label
    Friend WithEvents Spheremap As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DiffuseAlpha As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DiffuseColor As System.Windows.Forms.Panel
    Friend WithEvents DiffuseBlue As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DiffuseGreen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DiffuseRed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SpecularBlue As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SpecularGreen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SpecularRed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents SpecularAlpha As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SpecularColor As System.Windows.Forms.Panel
    Friend WithEvents Alphamap As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
End Class
