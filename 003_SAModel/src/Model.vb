Imports System.Collections.ObjectModel

''' <summary>
''' One 52-byte part of a model's hierarchy at origaddr, with its child and sibling parts.
''' </summary>
Public Class [OBJECT]
    Public origaddr As UInt32
    Public Attach As ATTACH
    Public Position(2) As Single
    Public Rotation(2) As Integer
    Public Scale(2) As Single
    Public noanimate As Boolean
    Public Parent As [OBJECT]
    Dim Child As [OBJECT]
    Dim Sibling As [OBJECT]

    ''' <summary>
    ''' Layout: UInt32 flags at 0 (bit &amp;H40 is noanimate), attach pointer at 4, three Single
    ''' positions at 8, three Integer angles at 20 (&amp;H10000 to a turn), three Single scales at
    ''' 32, child pointer at 44 and sibling pointer at 48. A zero pointer means none. A sibling
    ''' shares this object's parent.
    ''' </summary>
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal type As Helpers.FileTypes, ByVal parent As [OBJECT], ByVal Dreamcast As Boolean)
        noanimate = (BitConverter.ToUInt32(file, address) And &H40) <> 0
        Dim ptr As UInt32 = BitConverter.ToUInt32(file, address + 4)
        If ptr > 0 Then Attach = New ATTACH(file, ptr - type, type, Dreamcast)
        For i As Integer = 0 To 2
            Position(i) = BitConverter.ToSingle(file, address + 8 + i * 4)
            Rotation(i) = BitConverter.ToInt32(file, address + 20 + i * 4)
            Scale(i) = BitConverter.ToSingle(file, address + 32 + i * 4)
        Next
        Me.Parent = parent
        origaddr = address
        ptr = BitConverter.ToUInt32(file, address + 44)
        If ptr > 0 Then Child = New [OBJECT](file, ptr - type, type, Me, Dreamcast)
        ptr = BitConverter.ToUInt32(file, address + 48)
        If ptr > 0 Then Sibling = New [OBJECT](file, ptr - type, type, parent, Dreamcast)
    End Sub

    ''' <summary>
    ''' This object, then its child's objects, then its sibling's.
    ''' </summary>
    Public Function GetObjects() As List(Of [OBJECT])
        Dim result As New List(Of [OBJECT])
        result.Add(Me)
        If Child IsNot Nothing Then result.AddRange(Child.GetObjects)
        If Sibling IsNot Nothing Then result.AddRange(Sibling.GetObjects)
        Return result
    End Function

    ''' <summary>
    ''' Writes Position, Rotation and Scale back in place at origaddr and returns the array it was
    ''' given.
    ''' </summary>
    Public Function [Save](ByVal [file] As Byte()) As Byte()
        For i As Integer = 0 To 2
            BitConverter.GetBytes(Position(i)).CopyTo(file, origaddr + 8 + i * 4)
            BitConverter.GetBytes(Rotation(i)).CopyTo(file, origaddr + 20 + i * 4)
            BitConverter.GetBytes(Scale(i)).CopyTo(file, origaddr + 32 + i * 4)
        Next
        Return file
    End Function
End Class

''' <summary>
''' Layout: vertex pointer at 0, normal pointer at 4, vertex count (Int32) at 8, mesh pointer at 12,
''' material pointer at 16, mesh count (UInt16) at 20, material count (UInt16) at 22. A zero vertex
''' or normal pointer gives an empty list. A zero mesh or material pointer is read at 0, where an
''' attach written into a file of its own keeps its materials.
''' </summary>
Public Class ATTACH
    Public origaddr As UInt32
    Public VertexTotal As Integer
    Public Vertex As VERTEX
    Public Normal As VERTEX
    Public MeshTotal As UInt16
    Public Mesh As MESH
    Public MaterialTotal As UInt16
    Public Material As MATERIAL

    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal type As Helpers.FileTypes, ByVal Dreamcast As Boolean)
        VertexTotal = BitConverter.ToInt32(file, address + 8)
        Dim ptr As UInt32 = BitConverter.ToUInt32(file, address)
        Vertex = If(ptr = 0, New VERTEX(), New VERTEX(file, ptr - type, VertexTotal))
        ptr = BitConverter.ToUInt32(file, address + 4)
        Normal = If(ptr = 0, New VERTEX(), New VERTEX(file, ptr - type, VertexTotal))
        MeshTotal = BitConverter.ToUInt16(file, address + 20)
        ptr = BitConverter.ToUInt32(file, address + 12)
        Mesh = New MESH(file, If(ptr = 0, 0UI, ptr - type), MeshTotal, type, Dreamcast)
        MaterialTotal = BitConverter.ToUInt16(file, address + 22)
        ptr = BitConverter.ToUInt32(file, address + 16)
        Material = New MATERIAL(file, If(ptr = 0, 0UI, ptr - type), MaterialTotal)
        origaddr = address
    End Sub
End Class

''' <summary>
''' Consecutive 12-byte entries of three Singles (X, Y, Z) starting at origaddr.
''' </summary>
Public Class VERTEX
    Public Class Entry
        Public X As Single
        Public Y As Single
        Public Z As Single
        Public origaddr As UInt32
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
            X = BitConverter.ToSingle(file, address)
            Y = BitConverter.ToSingle(file, address + 4)
            Z = BitConverter.ToSingle(file, address + 8)
            origaddr = address
        End Sub
    End Class
    Dim vertices As Collection(Of Entry) = New Collection(Of Entry)
    Public origaddr As UInt32
    Default Public ReadOnly Property Vert(ByVal index As Integer) As Entry
        Get
            Return vertices(index)
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return vertices.Count
        End Get
    End Property
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal Count As Integer)
        For i As Integer = 0 To Count - 1
            vertices.Add(New Entry(file, address + i * 12))
        Next
        Me.origaddr = address
    End Sub
    ''' <summary>
    ''' Creates an empty list for a zero pointer.
    ''' </summary>
    Public Sub New()
    End Sub
End Class

''' <summary>
''' Consecutive mesh records starting at origaddr: 28 bytes each, 24 in a Dreamcast file.
''' </summary>
Public Class MESH
    ''' <summary>
    ''' Layout: UInt16 at 0 (low 14 bits the material index, top 2 bits the PolyTypes), UInt16 poly
    ''' count at 2, poly pointer at 4, vertex colour pointer at 16, UV pointer at 20. UV and VColor
    ''' hold one entry per poly index; a zero pointer gives an empty list.
    ''' </summary>
    Public Class Entry
        Public MatID As UInt16
        Public Poly As POLY
        Public UV As UV
        Public VColor As VColor
        Public origaddr As UInt32
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal type As Helpers.FileTypes)
            MatID = BitConverter.ToUInt16(file, address) And &H3FFF
            Dim ptr As UInt32 = BitConverter.ToUInt32(file, address + 4)
            Poly = New POLY(file, If(ptr = 0, 0UI, ptr - type), BitConverter.ToUInt16(file, address + 2), BitConverter.ToUInt16(file, address) >> 14)
            ' Each triangle has 3 indices, each quad 4, and each strip its StripTotal.
            Dim indices As Integer = Poly.Triangles.Count * 3 + Poly.Quads.Count * 4
            For Each strip As POLY.Strip In Poly.Strips
                indices += strip.StripTotal
            Next
            ptr = BitConverter.ToUInt32(file, address + 16)
            VColor = If(ptr = 0, New VColor(), New VColor(file, ptr - type, indices))
            ptr = BitConverter.ToUInt32(file, address + 20)
            UV = If(ptr = 0, New UV(), New UV(file, ptr - type, indices))
            origaddr = address
        End Sub
    End Class
    Dim meshes As Collection(Of Entry) = New Collection(Of Entry)
    Public origaddr As UInt32
    Default Public ReadOnly Property Meshnum(ByVal index As Integer) As Entry
        Get
            Return meshes(index)
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return meshes.Count
        End Get
    End Property
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal Count As UInt16, ByVal type As Helpers.FileTypes, ByVal Dreamcast As Boolean)
        For i As Integer = 0 To Count - 1
            meshes.Add(New Entry(file, address + i * If(Dreamcast, 24, 28), type))
        Next
        Me.origaddr = address
    End Sub
End Class
