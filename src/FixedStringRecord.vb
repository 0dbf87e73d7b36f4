' Defines a record of five integers followed by a 128-character string that is marshaled inline as
' a fixed buffer. It also defines an unsigned code enumeration whose members are declared out of
' numeric order.
Imports System.Runtime.InteropServices

Public Structure FixedStringRecord
    Public Kind As Integer
    Public Size As Integer
    Public Reserved1 As Integer
    Public Reserved2 As Integer
    Public Index As Integer
    ''' <summary>
    ''' ByValTStr with SizeConst 128 embeds the text in the structure itself, and marshaling cuts
    ''' longer text so that it fits the buffer with its terminating null.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> _
    Public Text As String
End Structure

Public Enum RecordCode As UInteger
    Code06 = 6UI
    Code16 = 16UI
    Code18 = 18UI
    Code08 = 8UI
    Code12 = 12UI
    Code04 = 4UI
    Code10 = 10UI
    Code14 = 14UI
    Code15 = 15UI
    Code02 = 2UI
    Code05 = 5UI
    Code03 = 3UI
    Code19 = 19UI
    Code24 = 24UI
    Code09 = 9UI
    Code25 = 25UI
    Code07 = 7UI
    Code13 = 13UI
    Code11 = 11UI
    Code23 = 23UI
    Code20 = 20UI
    Code21 = 21UI
    Code22 = 22UI
    Code01 = 1UI
    Code00 = 0UI
    CodeLarge = 2882382797UI
    Code17 = 17UI
End Enum
