' Decodes fixed-layout mesh records from a byte array: 20-byte material entries, lists of
' triangle, quad or strip indices, 4-byte vertex colors and 4-byte UV pairs. Each constructor
' takes the array, a start offset and a count, reads the records back to back and keeps the start
' offset in origaddr. The collection classes answer reads past the end with a default value and
' ignore writes past the end. Their Size properties give the byte length of what was read. Only
' material entries and UV entries can be turned back into bytes.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing

Public Class MATERIAL
    Public origaddr As UInt32
    ''' <summary>
    ''' One 20-byte record: diffuse ARGB at 0, specular ARGB at 4, a float at 8, the texture id byte
    ''' at 12, an unaligned 32-bit value at 13, then single bytes at 17, 18 and 19.
    ''' </summary>
    Public Class Entry

        Public Diffuse As Color
        Public Specular As Color
        Public Unknown1 As Single
        Public TexID As Byte
        Public Unknown2 As UInt32
        Public Unknown3 As Byte
        Public UVClamp As Byte
        Public EndOfMat As Byte

        Public origaddr As UInt32

        Public Shared ReadOnly Property Size As Integer
            Get
                Return 20
            End Get
        End Property

        Public Sub New()
        End Sub
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
            ' Each 32-bit word is taken as a packed ARGB value, with alpha in the top byte.
            Diffuse = Color.FromArgb(BitConverter.ToInt32(file, address))
            Specular = Color.FromArgb(BitConverter.ToInt32(file, address + 4))
            Unknown1 = BitConverter.ToSingle(file, address + 8)
            TexID = file(address + 12)
            Unknown2 = BitConverter.ToUInt32(file, address + 13)
            Unknown3 = file(address + 17)
            UVClamp = file(address + 18)
            EndOfMat = file(address + 19)

            origaddr = address
        End Sub
        ''' <summary>
        ''' Writes each field at the offset the constructor reads it from, filling exactly Size
        ''' bytes.
        ''' </summary>
        Public Function GetBytes() As Byte()
            Dim output(Size - 1) As Byte
            BitConverter.GetBytes(Diffuse.ToArgb).CopyTo(output, 0)
            BitConverter.GetBytes(Specular.ToArgb).CopyTo(output, 4)
            BitConverter.GetBytes(Unknown1).CopyTo(output, 8)
            output(12) = TexID
            BitConverter.GetBytes(Unknown2).CopyTo(output, 13)
            output(17) = Unknown3
            output(18) = UVClamp
            output(19) = EndOfMat
            Return output
        End Function

        ''' <summary>
        ''' Overwrites 20 bytes of the given array at origaddr and returns that same array; an entry
        ''' made with the empty constructor has origaddr 0.
        ''' </summary>
        Public Function [Save](ByVal [file] As Byte()) As Byte()
            GetBytes.CopyTo(file, origaddr)
            Return file
        End Function

    End Class

    Dim materials As Collection(Of Entry) = New Collection(Of Entry)
    Default Public Property Mat(ByVal index As Integer) As Entry
        Get
            ' An index at or past the end returns a new default entry that is not stored, so any
            ' changes made to it are lost.
            If index >= materials.Count Then Return New Entry
            Return materials(index)
        End Get
        Set(value As Entry)
            ' Writes past the end are ignored; the list never grows through this setter.
            If index < materials.Count Then materials(index) = value
        End Set
    End Property
    Public ReadOnly Property Size As Integer
        Get
            Return materials.Count * Entry.Size
        End Get
    End Property
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal Count As UInteger)
        materials = New Collection(Of Entry)
        ' A zero count leaves the list empty and origaddr at 0.
        If Count = 0 Then Exit Sub
        For i As UInteger = 0 To Count - 1
            materials.Add(New Entry(file, address + i * Entry.Size))
        Next
        origaddr = address
    End Sub
End Class
Public Class POLY
    Public origaddr As UInt32
    Public Strips As Collection(Of Strip)
    Public Quads As Collection(Of Quad)
    Public Triangles As Collection(Of Triangle)
    Public type As PolyTypes

    ''' <summary>
    ''' Byte length of the active list only: 6 per triangle, 8 per quad, or for strips each strip's
    ''' 2-byte header plus 2 bytes per index. Any other type gives 0.
    ''' </summary>
    Public ReadOnly Property Size As Integer
        Get
            Select Case type
                Case PolyTypes.Triangles
                    Return Me.Triangles.Count * Triangle.Size
                Case PolyTypes.Quads
                    Return Me.Quads.Count * Quad.Size
                Case PolyTypes.Strips, PolyTypes.Bad
                    Dim temp As Integer
                    For Each strip As POLY.Strip In Me.Strips
                        temp += strip.Size
                    Next
                    Return temp
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    ''' <summary>
    ''' All three lists are created, but only the one that matches type is filled, and that is the
    ''' one Size reads. A count of 0 leaves all three empty.
    ''' </summary>
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal count As UInt16, ByVal type As PolyTypes)
        Strips = New Collection(Of Strip)
        Quads = New Collection(Of Quad)
        Triangles = New Collection(Of Triangle)
        Dim ptraddr As UInt32 = address
        Me.type = type
        Select Case type
            Case PolyTypes.Triangles
                For i As Integer = 0 To count - 1
                    Triangles.Add(New Triangle(file, ptraddr))
                    ptraddr += Triangle.Size
                Next
            Case PolyTypes.Quads
                For i As Integer = 0 To count - 1
                    Quads.Add(New Quad(file, ptraddr))
                    ptraddr += Quad.Size
                Next
            Case PolyTypes.Strips, PolyTypes.Bad
                For i As Integer = 0 To count - 1
                    Strips.Add(New Strip(file, ptraddr))
                    ' Steps over the 2-byte header plus 2 bytes per index, the same length
                    ' Strip.Size gives; for example, a strip of 5 indices moves the offset 12
                    ' bytes.
                    ptraddr += CUInt(Strips(Strips.Count - 1).StripTotal * 2 + 2)
                Next
        End Select
        origaddr = address
    End Sub

    ''' <summary>
    ''' A count byte, a byte kept as StripDir, then that many 16-bit vertex indices; the count byte
    ''' limits a strip to 255 indices.
    ''' </summary>
    Public Class Strip
        Public StripTotal As Byte
        Public StripDir As Byte
        Public Indices As Collection(Of UInt16) = New Collection(Of UInt16)

        Public origaddr As UInt32

        Public ReadOnly Property Size As Integer
            Get
                Return 2 + (Indices.Count * 2)
            End Get
        End Property

        Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
            StripTotal = file(address)
            StripDir = file(address + 1)
            For i As Byte = 0 To StripTotal - 1
                Indices.Add(BitConverter.ToUInt16(file, address + 2 + (i * 2)))
            Next
            origaddr = address
        End Sub
    End Class

    ''' <summary>
    ''' Four 16-bit indices with no header, 8 bytes per quad and no stored offset.
    ''' </summary>
    Public Class Quad
        Public Indices(3) As UInt16
        Public Shared ReadOnly Property Size As Integer
            Get
                Return 8
            End Get
        End Property
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
            Indices(0) = BitConverter.ToUInt16(file, address)
            Indices(1) = BitConverter.ToUInt16(file, address + 2)
            Indices(2) = BitConverter.ToUInt16(file, address + 4)
            Indices(3) = BitConverter.ToUInt16(file, address + 6)
        End Sub
    End Class
    ''' <summary>
    ''' Three 16-bit indices, 6 bytes per triangle.
    ''' </summary>
    Public Class Triangle
        Public Indices(2) As UInt16
        Public Shared ReadOnly Property Size As Integer
            Get
                Return 6
            End Get
        End Property
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
            Indices(0) = BitConverter.ToUInt16(file, address)
            Indices(1) = BitConverter.ToUInt16(file, address + 2)
            Indices(2) = BitConverter.ToUInt16(file, address + 4)
        End Sub
    End Class
End Class
''' <summary>
''' Packed ARGB vertex colors, 4 bytes each; reads past the end return White and writes past the end
''' are ignored.
''' </summary>
Public Class VColor
    Private cols As Collection(Of Color) = New Collection(Of Color)
    Public origaddr As UInt32
    Default Public Property Color(ByVal index As Integer) As Color
        Get
            If index >= cols.Count Then Return Drawing.Color.White
            Return cols(index)
        End Get
        Set(value As Color)
            If index < cols.Count Then cols(index) = value
        End Set
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return cols.Count
        End Get
    End Property
    Public ReadOnly Property Size As Integer
        Get
            Return cols.Count * 4
        End Get
    End Property
    Public Sub New()
    End Sub
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal Count As Integer)
        cols = New Collection(Of Color)
        For i = 0 To Count - 1
            Try
                ' A failed read adds Black instead, so the list holds one color per requested
                ' index and later indices stay aligned with the file.
                cols.Add(Drawing.Color.FromArgb(BitConverter.ToInt32(file, address + i * 4)))
            Catch
                cols.Add(Drawing.Color.Black)
            End Try
        Next
        Me.origaddr = address
    End Sub
End Class
''' <summary>
''' Texture coordinates as pairs of signed 16-bit values, 4 bytes per pair.
''' </summary>
Public Class UV
    Public Class Entry
        Public U As Int16
        Public V As Int16
        Public origaddr As UInt32
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
            U = BitConverter.ToInt16(file, address)
            V = BitConverter.ToInt16(file, address + 2)
            origaddr = address
        End Sub
        Public Sub New()
        End Sub
        Public Shared ReadOnly Property Size As Integer
            Get
                Return 4
            End Get
        End Property
        Public Function GetBytes() As Byte()
            Dim bytes(3) As Byte
            ' Writes U, then V, at the offsets the constructor reads, giving back the 4-byte
            ' stored form.
            BitConverter.GetBytes(U).CopyTo(bytes, 0)
            BitConverter.GetBytes(V).CopyTo(bytes, 2)
            Return bytes
        End Function
    End Class
    Dim uvs As Collection(Of Entry)
    Public origaddr As UInt32
    Default Public Property UVnum(ByVal index As Integer) As Entry
        Get
            ' An out-of-range index gives a new (0, 0) entry that is not stored.
            If index >= uvs.Count Then Return New Entry
            Return uvs(index)
        End Get
        Set(value As Entry)
            If index < uvs.Count Then uvs(index) = value
        End Set
    End Property
    Public ReadOnly Property Size As Integer
        Get
            Return uvs.Count * Entry.Size
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return uvs.Count
        End Get
    End Property

    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal Count As Integer)
        uvs = New Collection(Of Entry)
        For i As Integer = 0 To Count - 1
            uvs.Add(New Entry(file, address + i * Entry.Size))
        Next
        Me.origaddr = address
    End Sub
    ''' <summary>
    ''' Starts with an empty list so that Count, Size and the indexer all work on an object made
    ''' without file data.
    ''' </summary>
    Public Sub New()
        uvs = New Collection(Of Entry)
    End Sub

End Class
