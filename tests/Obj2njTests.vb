Imports System.IO

Public Class Obj2njTests

    <Fact>
    Public Sub ConvertsObjAndMtlIntoAttach()
        Dim nj() As Byte = obj2nj.Module1.obj2nj(WriteObj())
        ' Materials 40 bytes, strips 10 + 8 + 8, UVs one a strip index 40, meshes 56, vertices and
        ' normals 60 each, then the 44-byte header.
        Assert.Equal(326, nj.Length)
        Dim h As Integer = 282
        Assert.Equal(162, BitConverter.ToInt32(nj, h))
        Assert.Equal(222, BitConverter.ToInt32(nj, h + 4))
        ' The third face's -1 is a fifth position; the first four are shared between faces.
        Assert.Equal(5, BitConverter.ToInt32(nj, h + 8))
        Assert.Equal(106, BitConverter.ToInt32(nj, h + 12))
        Assert.Equal(0, BitConverter.ToInt32(nj, h + 16))
        Assert.Equal(2, BitConverter.ToUInt16(nj, h + 20))
        Assert.Equal(2, BitConverter.ToUInt16(nj, h + 22))
        Assert.Equal({1.0F, 1.0F, 2.0F}, {BitConverter.ToSingle(nj, h + 24), BitConverter.ToSingle(nj, h + 28), BitConverter.ToSingle(nj, h + 32)})
        Assert.Equal(CSng(Math.Sqrt(6)), BitConverter.ToSingle(nj, h + 36))
        Assert.Equal({2.0F, 2.0F, 4.0F}, {BitConverter.ToSingle(nj, 162 + 48), BitConverter.ToSingle(nj, 166 + 48), BitConverter.ToSingle(nj, 170 + 48)})

        ' Kd 1 0.5 0 and Ks 0 0 1, then the second material's Kd 0 0 1.
        Assert.Equal(&HFF8000, BitConverter.ToInt32(nj, 0))
        Assert.Equal(&HFF, BitConverter.ToInt32(nj, 4))
        Assert.Equal(&HFF, BitConverter.ToInt32(nj, 20))

        ' The second face continues the first face's strip; the third, whose UVs differ at the
        ' shared corners, starts another; the blue mesh has a strip of its own.
        Assert.Equal(Pack(CByte(4), CByte(0), 0US, 1US, 2US, 3US, CByte(3), CByte(0), 2US, 3US, 4US, CByte(3), CByte(0), 2US, 3US, 4US), nj.Skip(40).Take(26).ToArray)
        ' One UV a strip index, in the strips' order.
        Dim uv1() As Byte = Pack(0US, 0US), uv2() As Byte = Pack(255US, 255US)
        Assert.Equal(Pack(uv1, uv2, uv1, uv2, uv2, uv1, uv1, uv1, uv1, uv2), nj.Skip(66).Take(40).ToArray)
        Assert.Equal(Pack(&HC000US, 2US, 40, 0, 0, 0, 66, 0), nj.Skip(106).Take(28).ToArray)
        Assert.Equal(Pack(&HC001US, 1US, 58, 0, 0, 0, 94, 0), nj.Skip(134).Take(28).ToArray)
    End Sub

    <Fact>
    Public Sub PlainCornersLongStripsAndEmptyMaterialsConvert()
        ' Corners without UVs or normals, usemtl lines with no faces after them, and a band of 300
        ' faces that each continue the strip.
        Dim folder As String = TempFolder()
        Dim lines As New List(Of String) From {"usemtl a", "usemtl b"}
        For i As Integer = 0 To 301
            lines.Add("v " & i & " " & (i Mod 2) & " 0")
        Next
        For i As Integer = 1 To 300
            lines.Add("f " & i & " " & (i + 1) & " " & (i + 2))
        Next
        lines.Add("usemtl c")
        File.WriteAllLines(Path.Combine(folder, "band.obj"), lines)
        Dim nj() As Byte = obj2nj.Module1.obj2nj(Path.Combine(folder, "band.obj"))
        Dim h As Integer = nj.Length - 44
        ' One mesh, whose 302 indices make a strip of 255 and then one of 49 from the face left.
        Assert.Equal(1, BitConverter.ToUInt16(nj, h + 20))
        Assert.Equal(255, nj(0))
        Assert.Equal(Pack(CByte(49), CByte(0), 253US, 254US), nj.Skip(512).Take(6).ToArray)
        ' 304 zero UVs follow the strips, and the normals are zero.
        Assert.Equal(612 + 304 * 4, BitConverter.ToInt32(nj, h + 12))
        Assert.True(nj.Skip(612).Take(304 * 4).All(Function(b) b = 0))
        Assert.True(nj.Skip(BitConverter.ToInt32(nj, h + 4)).Take(302 * 12).All(Function(b) b = 0))
    End Sub

    <Fact>
    Public Sub NoVerticesLeaveTheBoundingSphereAtZero()
        Dim folder As String = TempFolder()
        File.WriteAllLines(Path.Combine(folder, "empty.obj"), {"# nothing"})
        Assert.Equal(New Byte(43) {}, obj2nj.Module1.obj2nj(Path.Combine(folder, "empty.obj")))
    End Sub

    <Fact>
    Public Sub MissingFileIsReportedAndNothingWritten()
        Dim folder As String = TempFolder()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "obj2nj.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ missing.obj out.nj") With {.WorkingDirectory = folder, .UseShellExecute = False, .RedirectStandardOutput = True}
        Dim output As String
        Using p As Process = Process.Start(info)
            output = p.StandardOutput.ReadToEnd
            p.WaitForExit()
        End Using
        Assert.Contains("Could not find file """ & Path.Combine(folder, "missing.obj") & """!", output)
        Assert.False(File.Exists(Path.Combine(folder, "out.nj")))
    End Sub

End Class
