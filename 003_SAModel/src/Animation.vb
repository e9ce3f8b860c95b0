''' <summary>
''' Decodes an animation from a byte array, turning each stored pointer into an array offset by
''' subtracting the FileTypes value. The word at address points to the root OBJECT, and the word
''' after it points to a header that gives the entry table, the frame count and the track flags. One
''' ModelData entry is read for each object in the hierarchy whose noanimate is clear, and
''' consecutive entries are 8 bytes apart for each flagged track. Each entry builds position,
''' rotation and scale tracks from runs of 16-byte keyframes. The indexers on those tracks return
''' either a stored keyframe or one interpolated between its neighbours.
''' </summary>
Public Class Animation
    Public Model As OBJECT
    ''' <summary>
    ''' Holds one entry per object whose noanimate is clear, in table order; when no object is
    ''' animated, ReDim gives an empty array.
    ''' </summary>
    Private Models() As ModelData
    ''' <summary>
    ''' Read as a signed 32-bit value from offset 4 of the animation header.
    ''' </summary>
    Public framecount As Integer
    ''' <summary>
    ''' The offset passed to the constructor, where the root-object pointer and the header pointer
    ''' were read.
    ''' </summary>
    Public origaddress As UInt32

    Public Class ModelData
        Class PositionData
            Public Class Keyframe
                Public framenum As Integer
                Public position(2) As Single
                Public origaddress As UInt32
                ''' <summary>
                ''' Aliases the position array, so when this class holds a scale track the same
                ''' three floats are read as scale factors. Setting it replaces the array reference,
                ''' not its contents.
                ''' </summary>
                Public Property scale() As Single()
                    Get
                        Return position
                    End Get
                    Set(value As Single())
                        position = value
                    End Set
                End Property
                ''' <summary>
                ''' Reads one 16-byte record: a 32-bit frame number, then three 32-bit floats at +4,
                ''' +8 and +12. This is why PositionData steps 16 bytes per keyframe.
                ''' </summary>
                Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
                    framenum = BitConverter.ToInt32(file, address)
                    position(0) = BitConverter.ToSingle(file, address + 4)
                    position(1) = BitConverter.ToSingle(file, address + 8)
                    position(2) = BitConverter.ToSingle(file, address + 12)
                    origaddress = address
                End Sub
                Public Sub New()
                End Sub
            End Class

            ''' <summary>
            ''' Kept in file order. The getter takes the last index whose frame is below the target
            ''' and the first index whose frame is above it, so these are the true neighbours only
            ''' when frame numbers rise with the index.
            ''' </summary>
            Dim positions() As Keyframe
            ''' <summary>
            ''' Returns the stored keyframe when one matches frame exactly, or when the nearest
            ''' earlier and later keyframes are the same one. Otherwise it builds a new, unstored
            ''' keyframe by linear interpolation. With keyframes at 0 (x=0) and 10 (x=20), frame 4
            ''' gives 20/10*4+0 = 8. The setter only replaces a keyframe whose number matches and
            ''' ignores any other frame.
            ''' </summary>
            Default Public Property Position(ByVal frame As Integer) As Keyframe
                Get
                    For i = 0 To positions.Length - 1
                        If positions(i).framenum = frame Then Return positions(i)
                    Next
                    ' If no keyframe lies before frame, last stays at index 0. If none lies after
                    ' it, nextf stays at index 0. Where that leaves both at one keyframe (a track of
                    ' one key, or a frame before the first key), that keyframe is returned.
                    Dim last As Integer
                    For i = 0 To positions.Length - 1
                        If positions(i).framenum < frame Then last = i
                    Next
                    Dim nextf As Integer
                    For i = positions.Length - 1 To 0 Step -1
                        If positions(i).framenum > frame Then nextf = i
                    Next
                    If last = nextf Then Return positions(last)
                    Dim newpos As New Keyframe
                    newpos.framenum = frame
                    newpos.position(0) = (positions(nextf).position(0) - positions(last).position(0)) / (positions(nextf).framenum - positions(last).framenum) * (frame - positions(last).framenum) + positions(last).position(0)
                    newpos.position(1) = (positions(nextf).position(1) - positions(last).position(1)) / (positions(nextf).framenum - positions(last).framenum) * (frame - positions(last).framenum) + positions(last).position(1)
                    newpos.position(2) = (positions(nextf).position(2) - positions(last).position(2)) / (positions(nextf).framenum - positions(last).framenum) * (frame - positions(last).framenum) + positions(last).position(2)
                    Return newpos
                End Get
                Set(value As Keyframe)
                    ' Every keyframe with a matching number is replaced, so duplicates all receive
                    ' the same object. The new keyframe's own framenum is not compared with frame.
                    For i = 0 To positions.Length - 1
                        If positions(i).framenum = frame Then positions(i) = value
                    Next
                End Set
            End Property

            ''' <summary>
            ''' Reads and writes the same keyframe list as the default Position property; it gives a
            ''' clearer name when this object is used as the Scale track.
            ''' </summary>
            Public Property Scale(ByVal frame As Integer) As Keyframe
                Get
                    Return Position(frame)
                End Get
                Set(value As Keyframe)
                    Position(frame) = value
                End Set
            End Property

            ''' <summary>
            ''' Reads numframes records back to back from address, 16 bytes apart; numframes 0
            ''' leaves an empty array.
            ''' </summary>
            Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal numframes As Integer)
                ReDim positions(numframes - 1)
                For i = 0 To numframes - 1
                    positions(i) = New Keyframe(file, address + i * 16)
                Next
                origaddress = address
            End Sub
            Public origaddress As UInt32
        End Class
        Class RotationData
            Public Class Keyframe
                Public framenum As Integer
                ''' <summary>
                ''' Kept as raw 32-bit integers, so interpolated values are rounded back to whole
                ''' numbers.
                ''' </summary>
                Public rotation(2) As Integer
                Public origaddress As UInt32
                Public Sub New(ByVal file() As Byte, ByVal address As UInt32)
                    framenum = BitConverter.ToInt32(file, address)
                    rotation(0) = BitConverter.ToInt32(file, address + 4)
                    rotation(1) = BitConverter.ToInt32(file, address + 8)
                    rotation(2) = BitConverter.ToInt32(file, address + 12)
                    origaddress = address
                End Sub
                Public Sub New()
                End Sub
                ''' <summary>
                ''' Gives the record's offset in hex, the frame number in decimal and the three
                ''' rotation values in hex, separated by spaces.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Return Hex(origaddress) & " " & framenum & " " & Hex(rotation(0)) & " " & Hex(rotation(1)) & " " & Hex(rotation(2))
                End Function
            End Class

            Dim rotations() As Keyframe
            Default Public Property Rotation(ByVal frame As Integer) As Keyframe
                Get
                    For i = 0 To rotations.Length - 1
                        If rotations(i).framenum = frame Then Return rotations(i)
                    Next
                    Dim last As Integer
                    For i = 0 To rotations.Length - 1
                        If rotations(i).framenum < frame Then last = i
                    Next
                    Dim nextf As Integer
                    For i = rotations.Length - 1 To 0 Step -1
                        If rotations(i).framenum > frame Then nextf = i
                    Next
                    ' As in PositionData, one keyframe on both sides is returned as it is.
                    If last = nextf Then Return rotations(last)
                    Dim newrot As New Keyframe
                    newrot.framenum = frame
                    ' The slope is computed with / in floating point, and CInt rounds the result
                    ' to the nearest integer. With keys at frame 0 (value 0) and frame 10 (value
                    ' 4096), frame 3 gives 4096/10*3 = 1228.8, which is stored as 1229.
                    newrot.rotation(0) = CInt(((rotations(nextf).rotation(0) - rotations(last).rotation(0)) / (rotations(nextf).framenum - rotations(last).framenum) * (frame - rotations(last).framenum)) + rotations(last).rotation(0))
                    newrot.rotation(1) = CInt(((rotations(nextf).rotation(1) - rotations(last).rotation(1)) / (rotations(nextf).framenum - rotations(last).framenum) * (frame - rotations(last).framenum)) + rotations(last).rotation(1))
                    newrot.rotation(2) = CInt(((rotations(nextf).rotation(2) - rotations(last).rotation(2)) / (rotations(nextf).framenum - rotations(last).framenum) * (frame - rotations(last).framenum)) + rotations(last).rotation(2))
                    Return newrot
                End Get
                Set(value As Keyframe)
                    For i = 0 To rotations.Length - 1
                        If rotations(i).framenum = frame Then rotations(i) = value
                    Next
                End Set
            End Property

            ''' <summary>
            ''' Uses the same 16-byte stride as PositionData; only the three values are read as
            ''' integers instead of floats.
            ''' </summary>
            Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal numframes As Integer)
                ReDim rotations(numframes - 1)
                For i = 0 To numframes - 1
                    rotations(i) = New Keyframe(file, address + i * 16)
                Next
                origaddress = address
            End Sub
            Public origaddress As UInt32
        End Class
        ''' <summary>
        ''' Each track stays Nothing when its flag is clear, when its stored pointer is zero, or
        ''' when reading stopped before it was reached. Scale reuses PositionData, whose three
        ''' floats then hold scale factors.
        ''' </summary>
        Public Position As PositionData
        Public Rotation As RotationData
        Public Scale As PositionData
        ''' <summary>
        ''' An entry holds a 4-byte pointer for each track whose flag is set, followed by a 4-byte
        ''' frame count for each. Offsets start as if all three tracks were present. An absent track
        ''' moves each later pointer back 4 bytes, and each count back 4 bytes for its pointer and 4
        ''' more when its count came first. With only position and rotation, the pointers sit at 0
        ''' and 4 and the counts at 8 and 12; with only position and scale, at 0 and 4 and 8 and 12.
        ''' </summary>
        Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal type As Helpers.FileTypes, ByVal animtype As Helpers.AnimFlags)
            Dim posnum, rotnum, scalenum As UInt32
            posnum = 0
            rotnum = 4
            scalenum = 8

            Dim posfrnum, rotfrnum, scalefrnum As UInt32
            ' With all three tracks present, an entry is 24 bytes: pointers at 0, 4 and 8 and
            ' counts at 12, 16 and 20. This matches the 8 bytes per track that the outer
            ' constructor uses as its stride.
            posfrnum = 12
            rotfrnum = 16
            scalefrnum = 20

            If Not isSet(animtype, AnimFlags.Position) Then
                rotnum -= 4
                rotfrnum -= 8
                scalenum -= 4
                scalefrnum -= 8
            End If

            If Not isSet(animtype, AnimFlags.Rotation) Then
                posfrnum -= 4
                scalenum -= 4
                scalefrnum -= 8
            End If

            ' Scale's pointer and count come last in their groups, so dropping scale moves only
            ' the position and rotation counts, by 4 bytes each.
            If Not isSet(animtype, AnimFlags.Scale) Then
                posfrnum -= 4
                rotfrnum -= 4
            End If

            ' An ArgumentOutOfRangeException from any read ends loading here: tracks built before
            ' it are kept and the later ones stay Nothing.
            Try
                ' And evaluates both operands, so the pointer word is read even when the flag is
                ' clear; a zero pointer skips the track.
                If isSet(animtype, AnimFlags.Position) And BitConverter.ToUInt32(file, address + posnum) > 0 Then
                    Position = New PositionData(file, BitConverter.ToUInt32(file, address + posnum) - type, BitConverter.ToUInt32(file, address + posfrnum))
                End If
                If isSet(animtype, AnimFlags.Rotation) And BitConverter.ToUInt32(file, address + rotnum) > 0 Then
                    Rotation = New RotationData(file, BitConverter.ToUInt32(file, address + rotnum) - type, BitConverter.ToUInt32(file, address + rotfrnum))
                End If
                If isSet(animtype, AnimFlags.Scale) And BitConverter.ToUInt32(file, address + scalenum) > 0 Then
                    Scale = New PositionData(file, BitConverter.ToUInt32(file, address + scalenum) - type, BitConverter.ToUInt32(file, address + scalefrnum))
                End If
            Catch ex As ArgumentOutOfRangeException
            End Try
        End Sub
    End Class
    Public Sub New(ByVal file() As Byte, ByVal address As UInt32, ByVal type As Helpers.FileTypes, Optional ByVal Dreamcast As Boolean = False)
        ' The word at address points to the root object; the word at address+4 points to the
        ' header read below.
        Model = New [OBJECT](file, BitConverter.ToUInt32(file, address) - type, type, Nothing, Dreamcast)
        Dim FrameSize As UInt32 = 0

        ' Only objects with noanimate clear are counted, and this count sets how many entries are
        ' read from the table.
        Dim modnum As Integer = 0
        For Each mdl As OBJECT In Model.GetObjects
            If Not mdl.noanimate Then modnum += 1
        Next
        ' Header layout: +0 is a pointer to the entry table, +4 the frame count, +8 the 16-bit
        ' track flags.
        Dim numaddress As UInt32 = BitConverter.ToUInt32(file, address + 4) - type
        framecount = BitConverter.ToInt32(file, numaddress + 4)
        Dim Flags As AnimFlags = BitConverter.ToUInt16(file, numaddress + 8)

        ' numaddress is reused: from here on it holds the offset of the first entry.
        numaddress = BitConverter.ToUInt32(file, numaddress) - type
        ReDim Preserve Models(modnum - 1)

        ' Each flagged track adds a 4-byte pointer and a 4-byte count to every entry, so the
        ' stride is 8 bytes per track. With position and rotation only, entry i starts at
        ' numaddress + 16*i.
        If isSet(Flags, AnimFlags.Position) Then FrameSize += 8
        If isSet(Flags, AnimFlags.Rotation) Then FrameSize += 8
        If isSet(Flags, AnimFlags.Scale) Then FrameSize += 8

        For i = 0 To modnum - 1
            Models(i) = New ModelData(file, numaddress + i * FrameSize, type, Flags)
        Next
        origaddress = address
    End Sub
    ''' <summary>
    ''' Has no range check, so an index outside the Models array throws.
    ''' </summary>
    Default Public Property Data(ByVal index As Integer) As ModelData
        Get
            Return Models(index)
        End Get
        Set(value As ModelData)
            Models(index) = value
        End Set
    End Property
End Class
