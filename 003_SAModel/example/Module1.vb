''' <summary>
''' Usage: Example.exe file FileType address [anim]. Reads the model (or, with anim, the animation)
''' at the hex address, given as the file's own pointers give it, and prints it.
''' </summary>
Module Module1

    Sub Main(ByVal args() As String)
        Dim file() As Byte = IO.File.ReadAllBytes(args(0))
        ' [Enum].Parse is told to ignore case here, so "exe" and "EXE" both name FileTypes.EXE; a
        ' name that is no member throws.
        Dim type As Helpers.FileTypes = [Enum].Parse(GetType(Helpers.FileTypes), args(1), True)
        ' Subtracting the type's value makes the stored pointer an index into file: with EXE,
        ' "401040" gives &H401040 - &H400000 = &H1040, and Raw leaves it as given.
        Dim address As UInt32 = UInt32.Parse(args(2), Globalization.NumberStyles.HexNumber) - type
        Dim root As SAModel.[OBJECT]
        Dim anim As Animation = Nothing
        If args.Length > 3 AndAlso args(3) = "anim" Then
            anim = New Animation(file, address, type, type = Helpers.FileTypes.BIN)
            root = anim.Model
        Else
            root = New SAModel.[OBJECT](file, address, type, Nothing, type = Helpers.FileTypes.BIN)
        End If
        ' GetObjects lists each object, then its child's objects, then its sibling's, so a parent
        ' always prints above its descendants.
        For Each obj As SAModel.[OBJECT] In root.GetObjects
            Console.Write("Object {0:X}: position {1} {2} {3}, rotation {4:X} {5:X} {6:X}, scale {7} {8} {9}", obj.origaddr,
                          obj.Position(0), obj.Position(1), obj.Position(2), obj.Rotation(0), obj.Rotation(1), obj.Rotation(2),
                          obj.Scale(0), obj.Scale(1), obj.Scale(2))
            If obj.Attach IsNot Nothing Then
                Console.Write(", {0} vertices, {1} meshes, {2} materials", obj.Attach.VertexTotal, obj.Attach.MeshTotal, obj.Attach.MaterialTotal)
            End If
            Console.WriteLine()
        Next
        If anim Is Nothing Then Exit Sub
        Console.WriteLine("Animation {0:X}: {1} frames", anim.origaddress, anim.framecount)
        ' Frames are printed only from Data(0)'s position track; without that track the program
        ' ends after the animation line.
        If anim.Data(0).Position Is Nothing Then Exit Sub
        For frame As Integer = 0 To anim.framecount - 1
            Dim pos() As Single = anim.Data(0).Position(frame).position
            Console.WriteLine("Frame {0}: position {1} {2} {3}", frame, pos(0), pos(1), pos(2))
        Next
    End Sub

End Module
