''' <summary>
''' Byte offsets of fields in a section header record, with Size giving the 0x28-byte record length.
''' </summary>
Friend Enum SectOffs As Integer
  VSize = &H8
  VAddr = &HC
  FSize = &H10
  FAddr = &H14
  Flags = &H24
  Size = &H28
End Enum
