''' <summary>
''' Tool window where picking a tree node sets Form1's shared selection index, then refreshes the
''' editor forms and redraws Form1; it turns half-transparent while inactive.
''' </summary>
Public Class Treeview

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Form1.selected = Form1.treenodes.IndexOf(e.Node)
        ' The index is stored first so that any refresh below reading Form1.selected sees the new
        ' node.
        Form3.UpdateControls()
        Form3.UpdateAnimControls()
        SEGEdit.UpdateControls()
        Form1.Invalidate()
    End Sub

    Private Sub Treeview_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Opacity = 1
    End Sub

    Private Sub Treeview_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Opacity = 0.5
    End Sub

End Class
