''' <summary>
''' Edits the position, rotation and scale of Form1's selected object through nine text boxes.
''' UpdateControls copies that object's values into the boxes. Each box's TextChanged handler checks
''' the text, writes it back into Form1.objects(Form1.selected) and invalidates Form1 so it redraws,
''' or turns the box salmon when the text doesn't parse. The KeyDown handlers step values with the
''' arrow keys by rewriting the text, so the new value is stored through the same TextChanged path.
''' UpdateControls and every TextChanged handler return at once while Form1.levelloaded is false.
''' </summary>
Public Class SEGEdit
    ''' <summary>
    ''' Accepts text that Single.TryParse reads under the current culture; the parsed value is
    ''' thrown away, since the TextChanged handlers convert the text again when they store it.
    ''' </summary>
    Function isFloat(ByVal value As String) As Boolean
        Return Single.TryParse(value, Nothing)
    End Function
    ''' <summary>
    ''' Accepts hexadecimal text without a prefix, up to eight digits, so "FFFFFFFF" passes and
    ''' parses as -1; decimal text such as "12" also passes but is read as hex.
    ''' </summary>
    Function isBAMS(ByVal value As String) As Boolean
        Return Integer.TryParse(value, Globalization.NumberStyles.HexNumber, Nothing, Nothing)
    End Function
    Private Sub SEGEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateControls()
    End Sub
    ''' <summary>
    ''' Each box assignment below fires that box's TextChanged handler, which writes the value
    ''' straight back into the selected object and invalidates Form1.
    ''' </summary>
    Friend Sub UpdateControls()
        ' With no level loaded there is no object list to index, so the boxes keep their old text.
        If Not Form1.levelloaded Then Exit Sub
        XPosition.Text = Form1.objects(Form1.selected).Position(0)
        YPosition.Text = Form1.objects(Form1.selected).Position(1)
        ZPosition.Text = Form1.objects(Form1.selected).Position(2)

        ' Hex writes negative angles in two's complement, e.g. -256 becomes "FFFFFF00", which
        ' isBAMS accepts and Integer.Parse reads back as -256, so the value survives the round
        ' trip.
        XRotation.Text = Hex(Form1.objects(Form1.selected).Rotation(0))
        YRotation.Text = Hex(Form1.objects(Form1.selected).Rotation(1))
        ZRotation.Text = Hex(Form1.objects(Form1.selected).Rotation(2))

        ' With uniform scaling checked, XScale's handler copies X into Y and Z, so the scale is
        ' read before any box is set.
        Dim scl() As Single = Form1.objects(Form1.selected).Scale.Clone
        XScale.Text = scl(0)
        YScale.Text = scl(1)
        ZScale.Text = scl(2)
        ' MatEdit is refreshed only after all nine boxes hold the new object's values.
        MatEdit.UpdateData()
    End Sub
    Private Sub XPosition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XPosition.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isFloat(XPosition.Text) Then
            XPosition.BackColor = Color.White
            ' The text is converted implicitly with the current culture, matching the culture
            ' isFloat checked it against.
            Form1.objects(Form1.selected).Position(0) = XPosition.Text
            Form1.Invalidate()
        Else
            ' Bad text leaves the object's stored value as it was until the box holds a valid
            ' number again.
            XPosition.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Up and Down step by exactly 1, e.g. "2.5" becomes "3.5"; the key is not marked handled, and
    ''' text that isn't a number is left alone.
    ''' </summary>
    Private Sub YPosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles YPosition.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isFloat(YPosition.Text) Then
                    ' Setting Text fires YPosition_TextChanged, which stores the stepped value and
                    ' redraws.
                    YPosition.Text = CSng(YPosition.Text) + 1
                End If
            Case Keys.Down
                If isFloat(YPosition.Text) Then
                    YPosition.Text = CSng(YPosition.Text) - 1
                End If
        End Select
    End Sub
    Private Sub YPosition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YPosition.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isFloat(YPosition.Text) Then
            YPosition.BackColor = Color.White
            Form1.objects(Form1.selected).Position(1) = YPosition.Text
            Form1.Invalidate()
        Else
            YPosition.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Same 1-unit stepping as the other position boxes, applied to Z.
    ''' </summary>
    Private Sub ZPosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZPosition.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isFloat(ZPosition.Text) Then
                    ZPosition.Text = CSng(ZPosition.Text) + 1
                End If
            Case Keys.Down
                If isFloat(ZPosition.Text) Then
                    ZPosition.Text = CSng(ZPosition.Text) - 1
                End If
        End Select
    End Sub
    Private Sub ZPosition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZPosition.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isFloat(ZPosition.Text) Then
            ZPosition.BackColor = Color.White
            Form1.objects(Form1.selected).Position(2) = ZPosition.Text
            Form1.Invalidate()
        Else
            ZPosition.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Same 1-unit stepping as the other position boxes, applied to X.
    ''' </summary>
    Private Sub XPosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XPosition.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isFloat(XPosition.Text) Then
                    XPosition.Text = CSng(XPosition.Text) + 1
                End If
            Case Keys.Down
                If isFloat(XPosition.Text) Then
                    XPosition.Text = CSng(XPosition.Text) - 1
                End If
        End Select
    End Sub
    'ROTATION
    Private Sub XRotation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XRotation.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isBAMS(XRotation.Text) Then
                    ' Rotation steps by &H100 (256) per key press, e.g. "4000" becomes "4100";
                    ' stepping down from "0" gives -256, shown as "FFFFFF00".
                    XRotation.Text = Hex(Integer.Parse(XRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture) + &H100)
                End If
            Case Keys.Down
                If isBAMS(XRotation.Text) Then
                    XRotation.Text = Hex(Integer.Parse(XRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture) - &H100)
                End If
        End Select
    End Sub
    Private Sub XRotation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XRotation.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isBAMS(XRotation.Text) Then
            XRotation.BackColor = Color.White
            ' Parsing here uses the invariant culture, while isBAMS checked the text with the
            ' current one.
            Form1.objects(Form1.selected).Rotation(0) = Integer.Parse(XRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture)
            Form1.Invalidate()
        Else
            XRotation.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Same &amp;H100 stepping as XRotation, applied to Y.
    ''' </summary>
    Private Sub YRotation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles YRotation.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isBAMS(YRotation.Text) Then
                    YRotation.Text = Hex(Integer.Parse(YRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture) + &H100)
                End If
            Case Keys.Down
                If isBAMS(YRotation.Text) Then
                    YRotation.Text = Hex(Integer.Parse(YRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture) - &H100)
                End If
        End Select
    End Sub
    Private Sub YRotation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YRotation.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isBAMS(YRotation.Text) Then
            YRotation.BackColor = Color.White
            Form1.objects(Form1.selected).Rotation(1) = Integer.Parse(YRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture)
            Form1.Invalidate()
        Else
            YRotation.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Same &amp;H100 stepping as XRotation, applied to Z.
    ''' </summary>
    Private Sub ZRotation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZRotation.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isBAMS(ZRotation.Text) Then
                    ZRotation.Text = Hex(Integer.Parse(ZRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture) + &H100)
                End If
            Case Keys.Down
                If isBAMS(ZRotation.Text) Then
                    ZRotation.Text = Hex(Integer.Parse(ZRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture) - &H100)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Z rotation follows the same store-and-redraw path as X and Y.
    ''' </summary>
    Private Sub ZRotation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZRotation.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isBAMS(ZRotation.Text) Then
            ZRotation.BackColor = Color.White
            Form1.objects(Form1.selected).Rotation(2) = Integer.Parse(ZRotation.Text, Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture)
            Form1.Invalidate()
        Else
            ZRotation.BackColor = Color.Salmon
        End If
    End Sub
    'SCALE
    Private Sub XScale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XScale.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isFloat(XScale.Text) Then
            XScale.BackColor = Color.White
            Form1.objects(Form1.selected).Scale(0) = XScale.Text
            ' Copying the text fires the Y and Z handlers, which store the value even though those
            ' boxes are disabled, so all three axes end up equal, e.g. "2" gives (2, 2, 2).
            If CheckBox1.Checked Then
                YScale.Text = XScale.Text
                ZScale.Text = XScale.Text
            End If
            ' Invalidate runs after the Y and Z handlers have already invalidated, so the final
            ' redraw sees all three axes.
            Form1.Invalidate()
        Else
            XScale.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Y scale steps by 1 like the position boxes; with CheckBox1 checked the box is disabled and
    ''' gets no key presses.
    ''' </summary>
    Private Sub YScale_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles YScale.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isFloat(YScale.Text) Then
                    YScale.Text = CSng(YScale.Text) + 1
                End If
            Case Keys.Down
                If isFloat(YScale.Text) Then
                    YScale.Text = CSng(YScale.Text) - 1
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Y scale is stored on its own here; uniform mode changes Y only through XScale_TextChanged.
    ''' </summary>
    Private Sub YScale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YScale.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isFloat(YScale.Text) Then
            YScale.BackColor = Color.White
            Form1.objects(Form1.selected).Scale(1) = YScale.Text
            Form1.Invalidate()
        Else
            YScale.BackColor = Color.Salmon
        End If
    End Sub
    Private Sub ZScale_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZScale.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isFloat(ZScale.Text) Then
                    ZScale.Text = CSng(ZScale.Text) + 1
                End If
            Case Keys.Down
                If isFloat(ZScale.Text) Then
                    ZScale.Text = CSng(ZScale.Text) - 1
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Z scale is stored on its own here, like Y; uniform mode changes Z only through
    ''' XScale_TextChanged.
    ''' </summary>
    Private Sub ZScale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZScale.TextChanged
        If Not Form1.levelloaded Then Exit Sub
        If isFloat(ZScale.Text) Then
            ZScale.BackColor = Color.White
            Form1.objects(Form1.selected).Scale(2) = ZScale.Text
            Form1.Invalidate()
        Else
            ZScale.BackColor = Color.Salmon
        End If
    End Sub
    ''' <summary>
    ''' Stepping X while CheckBox1 is checked moves all three axes together, e.g. (1, 1, 1) becomes
    ''' (2, 2, 2).
    ''' </summary>
    Private Sub XScale_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XScale.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If isFloat(XScale.Text) Then
                    XScale.Text = CSng(XScale.Text) + 1
                End If
            Case Keys.Down
                If isFloat(XScale.Text) Then
                    XScale.Text = CSng(XScale.Text) - 1
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Only enables or disables the Y and Z boxes; turning the box on does not equalise existing Y
    ''' and Z values until X's text next changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        YScale.Enabled = Not CheckBox1.Checked
        ZScale.Enabled = Not CheckBox1.Checked
    End Sub
    ''' <summary>
    ''' The form is fully opaque while it has focus.
    ''' </summary>
    Private Sub SEGEdit_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Opacity = 1
    End Sub
    ''' <summary>
    ''' The form turns half transparent when another window takes focus, so the scene behind it
    ''' stays visible.
    ''' </summary>
    Private Sub SEGEdit_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Opacity = 0.5
    End Sub
End Class
