Imports System.IO

Public Class Obj2njTests

    <Fact>
    Public Sub ConvertsObjAndMtlIntoAttach()
        Dim nj() As Byte = obj2nj.Module1.obj2nj(WriteObj())
        ' Materials 40 bytes, strips 10 + 8, UVs one a face corner 36, meshes 56, vertices and
        ' normals 60 each, then the 44-byte header.
        Assert.Equal(314, nj.Length)
        Dim h As Integer = 270
        Assert.Equal(150, BitConverter.ToInt32(nj, h))
        Assert.Equal(210, BitConverter.ToInt32(nj, h + 4))
        ' The third face's -1 is a fifth position; the first four are shared between faces.
        Assert.Equal(5, BitConverter.ToInt32(nj, h + 8))
        Assert.Equal(94, BitConverter.ToInt32(nj, h + 12))
        Assert.Equal(0, BitConverter.ToInt32(nj, h + 16))
        Assert.Equal(2, BitConverter.ToUInt16(nj, h + 20))
        Assert.Equal(2, BitConverter.ToUInt16(nj, h + 22))
        Assert.Equal({1.0F, 1.0F, 2.0F}, {BitConverter.ToSingle(nj, h + 24), BitConverter.ToSingle(nj, h + 28), BitConverter.ToSingle(nj, h + 32)})
        Assert.Equal(CSng(Math.Sqrt(6)), BitConverter.ToSingle(nj, h + 36))
        Assert.Equal({2.0F, 2.0F, 4.0F}, {BitConverter.ToSingle(nj, 150 + 48), BitConverter.ToSingle(nj, 154 + 48), BitConverter.ToSingle(nj, 158 + 48)})

        ' Kd 1 0.5 0 and Ks 0 0 1, then the second material's Kd 0 0 1.
        Assert.Equal(&HFF8000, BitConverter.ToInt32(nj, 0))
        Assert.Equal(&HFF, BitConverter.ToInt32(nj, 4))
        Assert.Equal(&HFF, BitConverter.ToInt32(nj, 20))

        ' The second face continues the first face's strip; the blue mesh has a strip of its own.
        Assert.Equal(Pack(CByte(4), CByte(0), 0US, 1US, 2US, 3US, CByte(3), CByte(0), 2US, 3US, 4US), nj.Skip(40).Take(18).ToArray)
        Assert.Equal(Pack(&HC000US, 1US, 40, 0, 0, 0, 58, 0), nj.Skip(94).Take(28).ToArray)
        Assert.Equal(Pack(&HC001US, 1US, 50, 0, 0, 0, 82, 0), nj.Skip(122).Take(28).ToArray)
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
