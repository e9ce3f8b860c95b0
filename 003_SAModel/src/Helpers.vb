Public Module Helpers
    ''' <summary>
    ''' The value subtracted from a stored pointer to make it an index into the file's bytes.
    ''' </summary>
    Public Enum FileTypes As UInt32
        ''' <summary>A file whose pointers are offsets into it.</summary>
        Raw = 0
        EXE = &H400000
        DLL = &H10000000
        ''' <summary>A Dreamcast binary.</summary>
        BIN = &H8C010000UI
    End Enum

    ''' <summary>
    ''' The track bits of the UInt16 at an animation header's +8.
    ''' </summary>
    Public Enum AnimFlags As UInt16
        Position = 1
        Rotation = 2
        Scale = 4
    End Enum

    ''' <summary>
    ''' Whether all of flag's bits are set in value.
    ''' </summary>
    Public Function isSet(ByVal value As AnimFlags, ByVal flag As AnimFlags) As Boolean
        Return (value And flag) = flag
    End Function
End Module

''' <summary>
''' The top two bits of a mesh record's first UInt16.
''' </summary>
Public Enum PolyTypes
    Triangles = 0
    Quads = 1
    ''' <summary>Read like strips.</summary>
    Bad = 2
    Strips = 3
End Enum
