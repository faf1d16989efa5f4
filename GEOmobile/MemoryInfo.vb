' Fills a MEMORYSTATUS-shaped structure from My.Computer.Info rather than from a native call; the
' caller passes the structure by reference and reads the filled fields back.
Imports System.Runtime.InteropServices

Public NotInheritable Class MemoryInfo

    <Runtime.InteropServices.StructLayout(LayoutKind.Sequential)>
    <CLSCompliant(False)>
    Public Structure MEMORYSTATUS
        Public dwLength As ULong
        Public dwMemoryLoad As ULong
        Public dwTotalPhys As ULong
        Public dwAvailPhys As ULong
        Public dwTotalPageFile As ULong
        Public dwAvailPageFile As ULong
        Public dwTotalVirtual As ULong
        Public dwAvailVirtual As ULong
    End Structure

    <CLSCompliant(False)>
    Public Shared Function GetMemoryStatus(ByRef memStatus As MEMORYSTATUS) As Boolean
        ' Only the physical and virtual fields are written, in bytes; dwLength, dwMemoryLoad and
        ' the page-file fields keep whatever the caller passed in, and the result is always True.
        memStatus.dwAvailPhys = My.Computer.Info.AvailablePhysicalMemory
        memStatus.dwAvailVirtual = My.Computer.Info.AvailableVirtualMemory
        memStatus.dwTotalPhys = My.Computer.Info.TotalPhysicalMemory
        memStatus.dwTotalVirtual = My.Computer.Info.TotalVirtualMemory
        Return True
    End Function
End Class
