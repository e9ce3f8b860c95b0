<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.MatAddr = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.MatCount = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.MeshAddr = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.MeshCount = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.VertAddr = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.VertCount = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ATTACHAddr = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SEGAddr = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NormalAddr = New System.Windows.Forms.TextBox()
        Me.AnimAddr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FrameCount = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PosAddr = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RotAddr = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SclAddr = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ModelIndex = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'MatAddr
        '
        Me.MatAddr.Location = New System.Drawing.Point(216, 84)
        Me.MatAddr.MaxLength = 8
        Me.MatAddr.Name = "MatAddr"
        Me.MatAddr.ReadOnly = True
        Me.MatAddr.Size = New System.Drawing.Size(57, 20)
        Me.MatAddr.TabIndex = 56
        Me.MatAddr.Text = "0"
        Me.MatAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(162, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 13)
        Me.Label20.TabIndex = 55
        Me.Label20.Text = "Address:"
        '
        'MatCount
        '
        Me.MatCount.Location = New System.Drawing.Point(96, 84)
        Me.MatCount.Name = "MatCount"
        Me.MatCount.ReadOnly = True
        Me.MatCount.Size = New System.Drawing.Size(60, 20)
        Me.MatCount.TabIndex = 54
        Me.MatCount.Text = "0"
        Me.MatCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 87)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 13)
        Me.Label21.TabIndex = 53
        Me.Label21.Text = "Material Count:"
        '
        'MeshAddr
        '
        Me.MeshAddr.Location = New System.Drawing.Point(205, 58)
        Me.MeshAddr.MaxLength = 8
        Me.MeshAddr.Name = "MeshAddr"
        Me.MeshAddr.ReadOnly = True
        Me.MeshAddr.Size = New System.Drawing.Size(57, 20)
        Me.MeshAddr.TabIndex = 52
        Me.MeshAddr.Text = "0"
        Me.MeshAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(151, 61)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 13)
        Me.Label19.TabIndex = 51
        Me.Label19.Text = "Address:"
        '
        'MeshCount
        '
        Me.MeshCount.Location = New System.Drawing.Point(85, 58)
        Me.MeshCount.Name = "MeshCount"
        Me.MeshCount.ReadOnly = True
        Me.MeshCount.Size = New System.Drawing.Size(60, 20)
        Me.MeshCount.TabIndex = 50
        Me.MeshCount.Text = "0"
        Me.MeshCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 61)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 13)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "Mesh Count:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(272, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 13)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "Normals:"
        '
        'VertAddr
        '
        Me.VertAddr.Location = New System.Drawing.Point(209, 32)
        Me.VertAddr.MaxLength = 8
        Me.VertAddr.Name = "VertAddr"
        Me.VertAddr.ReadOnly = True
        Me.VertAddr.Size = New System.Drawing.Size(57, 20)
        Me.VertAddr.TabIndex = 47
        Me.VertAddr.Text = "0"
        Me.VertAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(155, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 13)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "Address:"
        '
        'VertCount
        '
        Me.VertCount.Location = New System.Drawing.Point(89, 32)
        Me.VertCount.Name = "VertCount"
        Me.VertCount.ReadOnly = True
        Me.VertCount.Size = New System.Drawing.Size(60, 20)
        Me.VertCount.TabIndex = 45
        Me.VertCount.Text = "0"
        Me.VertCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 35)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Vertex Count:"
        '
        'ATTACHAddr
        '
        Me.ATTACHAddr.Location = New System.Drawing.Point(254, 6)
        Me.ATTACHAddr.MaxLength = 8
        Me.ATTACHAddr.Name = "ATTACHAddr"
        Me.ATTACHAddr.ReadOnly = True
        Me.ATTACHAddr.Size = New System.Drawing.Size(57, 20)
        Me.ATTACHAddr.TabIndex = 43
        Me.ATTACHAddr.Text = "0"
        Me.ATTACHAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(154, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 13)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "ATTACH Address:"
        '
        'SEGAddr
        '
        Me.SEGAddr.Location = New System.Drawing.Point(91, 6)
        Me.SEGAddr.MaxLength = 8
        Me.SEGAddr.Name = "SEGAddr"
        Me.SEGAddr.ReadOnly = True
        Me.SEGAddr.Size = New System.Drawing.Size(57, 20)
        Me.SEGAddr.TabIndex = 41
        Me.SEGAddr.Text = "0"
        Me.SEGAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 13)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "SEG Address:"
        '
        'NormalAddr
        '
        Me.NormalAddr.Location = New System.Drawing.Point(326, 32)
        Me.NormalAddr.MaxLength = 8
        Me.NormalAddr.Name = "NormalAddr"
        Me.NormalAddr.ReadOnly = True
        Me.NormalAddr.Size = New System.Drawing.Size(57, 20)
        Me.NormalAddr.TabIndex = 57
        Me.NormalAddr.Text = "0"
        Me.NormalAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AnimAddr
        '
        Me.AnimAddr.Location = New System.Drawing.Point(92, 110)
        Me.AnimAddr.MaxLength = 8
        Me.AnimAddr.Name = "AnimAddr"
        Me.AnimAddr.ReadOnly = True
        Me.AnimAddr.Size = New System.Drawing.Size(57, 20)
        Me.AnimAddr.TabIndex = 59
        Me.AnimAddr.Text = "0"
        Me.AnimAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Anim Address:"
        '
        'FrameCount
        '
        Me.FrameCount.Location = New System.Drawing.Point(231, 110)
        Me.FrameCount.Name = "FrameCount"
        Me.FrameCount.ReadOnly = True
        Me.FrameCount.Size = New System.Drawing.Size(57, 20)
        Me.FrameCount.TabIndex = 62
        Me.FrameCount.Text = "0"
        Me.FrameCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(155, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Frame Count:"
        '
        'PosAddr
        '
        Me.PosAddr.Location = New System.Drawing.Point(87, 136)
        Me.PosAddr.MaxLength = 8
        Me.PosAddr.Name = "PosAddr"
        Me.PosAddr.ReadOnly = True
        Me.PosAddr.Size = New System.Drawing.Size(57, 20)
        Me.PosAddr.TabIndex = 64
        Me.PosAddr.Text = "0"
        Me.PosAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Pos Address:"
        '
        'RotAddr
        '
        Me.RotAddr.Location = New System.Drawing.Point(224, 136)
        Me.RotAddr.MaxLength = 8
        Me.RotAddr.Name = "RotAddr"
        Me.RotAddr.ReadOnly = True
        Me.RotAddr.Size = New System.Drawing.Size(57, 20)
        Me.RotAddr.TabIndex = 66
        Me.RotAddr.Text = "0"
        Me.RotAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(150, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "Rot Address:"
        '
        'SclAddr
        '
        Me.SclAddr.Location = New System.Drawing.Point(359, 136)
        Me.SclAddr.MaxLength = 8
        Me.SclAddr.Name = "SclAddr"
        Me.SclAddr.ReadOnly = True
        Me.SclAddr.Size = New System.Drawing.Size(57, 20)
        Me.SclAddr.TabIndex = 68
        Me.SclAddr.Text = "0"
        Me.SclAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(287, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "Scl Address:"
        '
        'ModelIndex
        '
        Me.ModelIndex.Location = New System.Drawing.Point(359, 6)
        Me.ModelIndex.Name = "ModelIndex"
        Me.ModelIndex.ReadOnly = True
        Me.ModelIndex.Size = New System.Drawing.Size(57, 20)
        Me.ModelIndex.TabIndex = 70
        Me.ModelIndex.Text = "0"
        Me.ModelIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(317, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Index:"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 157)
        Me.ControlBox = False
        Me.Controls.Add(Me.ModelIndex)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.SclAddr)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RotAddr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PosAddr)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.FrameCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.AnimAddr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NormalAddr)
        Me.Controls.Add(Me.MatAddr)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.MatCount)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.MeshAddr)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.MeshCount)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.VertAddr)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.VertCount)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ATTACHAddr)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.SEGAddr)
        Me.Controls.Add(Me.Label9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "Form3"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Advanced Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MatAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents MatCount As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents MeshAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents MeshCount As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents VertAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents VertCount As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ATTACHAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SEGAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NormalAddr As System.Windows.Forms.TextBox
    Friend WithEvents AnimAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FrameCount As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PosAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RotAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SclAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ModelIndex As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
