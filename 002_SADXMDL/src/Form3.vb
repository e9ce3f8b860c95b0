''' <summary>
''' Shows details of the model part selected in Form1 as hex addresses and grouped counts, and
''' details of its loaded animation at the current frame. Each update method reads Form1's objects,
''' selected, anim, AnimData and animframe afresh and keeps no state of its own, so the fields are
''' only current after a method is called again following a change. The window goes half transparent
''' when it loses focus and opaque again when activated.
''' </summary>
Public Class Form3
    Friend Sub UpdateControls()
        With Form1
            ' Addresses are shown as bare hex with no prefix, while ModelIndex shows the plain
            ' decimal index.
            SEGAddr.Text = Hex(.objects(.selected).origaddr)
            ModelIndex.Text = .selected
            If Not .objects(.selected).Attach Is Nothing Then
                ATTACHAddr.Text = Hex(.objects(.selected).Attach.origaddr)
                ' With zero decimals and grouping on, a total of 12345 shows as "12,345" under a
                ' culture that groups with commas.
                VertCount.Text = FormatNumber(.objects(.selected).Attach.VertexTotal, 0, , , TriState.True)
                VertAddr.Text = Hex(.objects(.selected).Attach.Vertex.origaddr)
                NormalAddr.Text = Hex(.objects(.selected).Attach.Normal.origaddr)
                MeshCount.Text = FormatNumber(.objects(.selected).Attach.MeshTotal, 0, , , TriState.True)
                MeshAddr.Text = Hex(.objects(.selected).Attach.Mesh.origaddr)
                MatCount.Text = FormatNumber(.objects(.selected).Attach.MaterialTotal, 0, , , TriState.True)
                MatAddr.Text = Hex(.objects(.selected).Attach.Material.origaddr)
            Else
                ' Without an attach, every field is set to 0 so nothing is left over from the
                ' previous selection.
                ATTACHAddr.Text = 0
                VertCount.Text = 0
                VertAddr.Text = 0
                NormalAddr.Text = 0
                MeshCount.Text = 0
                MeshAddr.Text = 0
                MatCount.Text = 0
                MatAddr.Text = 0
            End If
        End With
    End Sub
    Friend Sub UpdateAnimControls()
        With Form1
            If Not .anim Is Nothing Then
                AnimAddr.Text = Hex(.anim.origaddress)
                FrameCount.Text = FormatNumber(.anim.framecount, 0, , , TriState.True)
                ' Each track is checked on its own, since a part may have only some of them; a
                ' noanimate part has none.
                Dim data As Animation.ModelData = .AnimData(.selected)
                If Not data?.Position Is Nothing Then
                    ' The keyframe at index animframe is read, so animframe must be within the
                    ' track's array or the lookup throws.
                    PosAddr.Text = Hex(data.Position.Position(.animframe).origaddress)
                Else
                    PosAddr.Text = 0
                End If
                If Not data?.Rotation Is Nothing Then
                    RotAddr.Text = Hex(data.Rotation.Rotation(.animframe).origaddress)
                Else
                    RotAddr.Text = 0
                End If
                If Not data?.Scale Is Nothing Then
                    ' Scale keyframes are read through the track's Position member.
                    SclAddr.Text = Hex(data.Scale.Position(.animframe).origaddress)
                Else
                    SclAddr.Text = 0
                End If
            Else
                ' With no animation loaded, all five fields are cleared to 0.
                AnimAddr.Text = 0
                FrameCount.Text = 0
                PosAddr.Text = 0
                RotAddr.Text = 0
                SclAddr.Text = 0
            End If
        End With
    End Sub

    Private Sub Form3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Opacity = 1
    End Sub

    Private Sub Form3_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Opacity = 0.5
    End Sub
End Class
