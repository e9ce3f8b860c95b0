<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenModelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenAnimationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadTexturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnimationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextFrameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousFrameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.AnimationToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(640, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenModelToolStripMenuItem, Me.OpenAnimationToolStripMenuItem, Me.LoadTexturesToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenModelToolStripMenuItem
        '
        Me.OpenModelToolStripMenuItem.Name = "OpenModelToolStripMenuItem"
        Me.OpenModelToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OpenModelToolStripMenuItem.Text = "Open &Model..."
        '
        'OpenAnimationToolStripMenuItem
        '
        Me.OpenAnimationToolStripMenuItem.Name = "OpenAnimationToolStripMenuItem"
        Me.OpenAnimationToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OpenAnimationToolStripMenuItem.Text = "Open &Animation..."
        '
        'LoadTexturesToolStripMenuItem
        '
        Me.LoadTexturesToolStripMenuItem.Name = "LoadTexturesToolStripMenuItem"
        Me.LoadTexturesToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.LoadTexturesToolStripMenuItem.Text = "Load &Textures..."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'AnimationToolStripMenuItem
        '
        Me.AnimationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NextFrameToolStripMenuItem, Me.PreviousFrameToolStripMenuItem})
        Me.AnimationToolStripMenuItem.Name = "AnimationToolStripMenuItem"
        Me.AnimationToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.AnimationToolStripMenuItem.Text = "&Animation"
        '
        'NextFrameToolStripMenuItem
        '
        Me.NextFrameToolStripMenuItem.Name = "NextFrameToolStripMenuItem"
        Me.NextFrameToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.NextFrameToolStripMenuItem.Text = "&Next Frame"
        '
        'PreviousFrameToolStripMenuItem
        '
        Me.PreviousFrameToolStripMenuItem.Name = "PreviousFrameToolStripMenuItem"
        Me.PreviousFrameToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.PreviousFrameToolStripMenuItem.Text = "&Previous Frame"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "SADXMDL"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenAnimationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadTexturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnimationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextFrameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousFrameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
