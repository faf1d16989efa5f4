' Computes a table-driven CRC-32 over a byte array using the reflected polynomial &HEDB88320. The
' shared constructor builds the 256-entry table once, before first use.
Imports System

Public Class CRC32

   Private Shared table() As UInteger

   Shared Sub New()

      Dim poly As UInteger = &HEDB88320UI
      table = New UInteger(255) {}
      Dim temp As UInteger = 0
      For i As Integer = 0 To table.Length - 1
         temp = CUInt(i)
         For j As Integer = 8 To 1 Step -1
            If (temp And 1) = 1 Then
               temp = (temp >> 1) Xor poly
            Else
               temp >>= 1
            End If
         Next
         table(i) = temp
      Next
   End Sub

   <System.CLSCompliant(False)>
   Public Shared Function CalculateBlockCRC32(ByVal ucBuffer As Byte()) As UInteger
      ' The register starts at 0 and is returned without a final inversion; an empty buffer gives
      ' 0.
      Dim crc32result As UInt32 = 0UI
      Dim offset As Integer = 0
      For len As Integer = ucBuffer.Length To 1 Step -1
         Dim temp1 As UInt32 = CUInt((crc32result >> 8) And 16777215UI)
         Dim temp2 As UInt32 = table(CInt((crc32result Xor ucBuffer(offset)) And 255))
         crc32result = temp1 Xor temp2
         offset += 1
      Next

      Return crc32result

   End Function

End Class
