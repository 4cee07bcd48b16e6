' Overlays a Single, a Long and a Byte at offset zero so the same stored bits can be read as any
' of them.
Option Explicit On
Option Strict On
Option Infer On


Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Explicit)>
Public Structure SampleUnion


    <FieldOffset(0)>
    Public FloatValue As Single

    <FieldOffset(0)>
    Public LongValue As Long

    ''' <summary>
    ''' Reads the first byte of the shared storage.
    ''' </summary>
    <FieldOffset(0)>
    Public ByteValue As Byte

End Structure
