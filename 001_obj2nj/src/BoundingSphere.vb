Partial Public Class ATTACH

    ''' <summary>
    ''' Center is the middle of the box that bounds Vertex: per axis, halfway between the least and
    ''' the greatest value. Radius is the greatest distance from Center to a vertex. With no
    ''' vertices both stay 0.
    ''' </summary>
    Public Sub ComputeBoundingSphere()
        If Vertex.Count = 0 Then Exit Sub
        Dim Min() As Single = {Vertex(0).X, Vertex(0).Y, Vertex(0).Z}
        Dim Max() As Single = {Vertex(0).X, Vertex(0).Y, Vertex(0).Z}
        For Each VERTEXy As VERTEX In Vertex
            Min(0) = Math.Min(Min(0), VERTEXy.X)
            Min(1) = Math.Min(Min(1), VERTEXy.Y)
            Min(2) = Math.Min(Min(2), VERTEXy.Z)
            Max(0) = Math.Max(Max(0), VERTEXy.X)
            Max(1) = Math.Max(Max(1), VERTEXy.Y)
            Max(2) = Math.Max(Max(2), VERTEXy.Z)
        Next
        For i As Integer = 0 To 2
            Center(i) = (Min(i) + Max(i)) / 2
        Next
        Radius = 0
        For Each VERTEXy As VERTEX In Vertex
            Radius = Math.Max(Radius, CSng(Math.Sqrt((VERTEXy.X - Center(0)) ^ 2 + (VERTEXy.Y - Center(1)) ^ 2 + (VERTEXy.Z - Center(2)) ^ 2)))
        Next
    End Sub

End Class
