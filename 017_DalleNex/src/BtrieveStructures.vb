' Define the byte layouts exchanged with the Btrieve engine: a file specification for Create and
' another for Stat, a key-segment specification, buffers that place key segments straight after a
' file specification, and the Version reply. Pack:=1 on every structure removes alignment padding,
' so each field starts right after the previous one. The two file specifications share one 16-byte
' shape and differ only in the four bytes at offset 6 and the final short at offset 14.
Imports System.Runtime.InteropServices

''' <summary>
'''   File specification used when creating a Btrieve file.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure BtrFileSpec
    ''' <summary>
    ''' Offsets run RecordLength 0, PageSize 2, IndexCount 4, FileVersion 5, Reserved 6, FileFlags
    ''' 10, DuplicatePointers 12, NotUsed 13, Allocation 14, for 16 bytes in all.
    ''' </summary>
    Public RecordLength As Short
    Public PageSize As Short
    Public IndexCount As Byte
    Public FileVersion As Byte
    ''' <summary>
    ''' Bytes 6 to 9 of the spec; the Stat variant reads RecordCount from this same offset.
    ''' </summary>
    Public Reserved As UInteger
    Public FileFlags As Short
    Public DuplicatePointers As Byte
    Public NotUsed As Byte
    Public Allocation As Short
End Structure

''' <summary>
'''   File specification returned by a Btrieve Stat operation.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure BtrStatFileSpec
    Public RecordLength As Short
    Public PageSize As Short
    Public IndexCount As Byte
    Public FileVersion As Byte
    ''' <summary>
    ''' Same offset as Reserved in BtrFileSpec, so the two specs line up field for field everywhere
    ''' else.
    ''' </summary>
    Public RecordCount As UInteger
    Public FileFlags As Short
    Public DuplicatePointers As Byte
    Public NotUsed As Byte
    ''' <summary>
    ''' Final two bytes, at offset 14, where the Create variant holds Allocation.
    ''' </summary>
    Public UnusedPages As Short
End Structure

''' <summary>
'''   Buffer for a Btrieve Stat operation: file specification and key segments.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, Size:=96)>
Friend Structure BtrStatBuffer
    Public FileSpec As BtrStatFileSpec
    ''' <summary>
    ''' Each key segment is 16 bytes packed, so KeySpec0 starts at offset 16 and KeySpecN at 16 +
    ''' 16*N; for example KeySpec2 starts at 48.
    ''' </summary>
    Public KeySpec0 As BtrKeySpec
    Public KeySpec1 As BtrKeySpec
    Public KeySpec2 As BtrKeySpec
    Public KeySpec3 As BtrKeySpec
    Public KeySpec4 As BtrKeySpec
    Public KeySpec5 As BtrKeySpec
    Public KeySpec6 As BtrKeySpec
    Public KeySpec7 As BtrKeySpec
    Public KeySpec8 As BtrKeySpec
    Public KeySpec9 As BtrKeySpec
    Public KeySpec10 As BtrKeySpec
    Public KeySpec11 As BtrKeySpec
    Public KeySpec12 As BtrKeySpec
    Public KeySpec13 As BtrKeySpec
    Public KeySpec14 As BtrKeySpec
    Public KeySpec15 As BtrKeySpec
    Public KeySpec16 As BtrKeySpec
    Public KeySpec17 As BtrKeySpec
    Public KeySpec18 As BtrKeySpec
    Public KeySpec19 As BtrKeySpec
    Public KeySpec20 As BtrKeySpec
    Public KeySpec21 As BtrKeySpec
    Public KeySpec22 As BtrKeySpec
    Public KeySpec23 As BtrKeySpec
    Public KeySpec24 As BtrKeySpec
    Public KeySpec25 As BtrKeySpec
    Public KeySpec26 As BtrKeySpec
    Public KeySpec27 As BtrKeySpec
    Public KeySpec28 As BtrKeySpec
    Public KeySpec29 As BtrKeySpec
    Public KeySpec30 As BtrKeySpec
    Public KeySpec31 As BtrKeySpec
    Public KeySpec32 As BtrKeySpec
    Public KeySpec33 As BtrKeySpec
    Public KeySpec34 As BtrKeySpec
    Public KeySpec35 As BtrKeySpec
    Public KeySpec36 As BtrKeySpec
    Public KeySpec37 As BtrKeySpec
    Public KeySpec38 As BtrKeySpec
    Public KeySpec39 As BtrKeySpec
End Structure

''' <summary>
'''   Buffer for a Btrieve Create operation with a single key segment.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, Size:=96)>
Friend Structure BtrCreateBuffer
    ''' <summary>
    ''' The two fields cover 32 bytes; Size:=96 makes the marshaled buffer 96 bytes, and the extra
    ''' bytes follow the single key segment.
    ''' </summary>
    Public FileSpec As BtrFileSpec
    Public KeySpec As BtrKeySpec
End Structure

''' <summary>
'''   Specification of a single Btrieve key segment.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure BtrKeySpec
    Public Position As Short
    Public Length As Short
    Public Flags As Short
    ''' <summary>
    ''' Segment offsets are Position 0, Length 2, Flags 4, Reserved 6 to 9, KeyType 10, NullValue
    ''' 11, NotUsed 12, ManualKeyNumber 14 and AcsNumber 15.
    ''' </summary>
    Public Reserved As Integer
    Public KeyType As Byte
    Public NullValue As Byte
    Public NotUsed As UShort
    Public ManualKeyNumber As Byte
    Public AcsNumber As Byte
End Structure

''' <summary>
'''   Version information returned by a Btrieve Version operation.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1)>
Friend Structure BtrVersionInfo
    ''' <summary>
    ''' Three groups of version, revision and platform follow one another with no padding, because
    ''' Pack:=1 places each short directly after the preceding Char.
    ''' </summary>
    Public ClientVersion As Short
    Public ClientRevision As Short
    Public ClientPlatform As Char
    Public RequesterVersion As Short
    Public RequesterRevision As Short
    Public RequesterPlatform As Char
    Public EngineVersion As Short
    Public EngineRevision As Short
    Public EnginePlatform As Char
End Structure
