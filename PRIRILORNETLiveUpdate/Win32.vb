''' <summary>
''' Declares the WinINet call that reports whether the machine is connected. Its flags enum receives
''' the connection kinds through lpdwFlags; for example, LAN with PROXY gives 6.
''' </summary>
Friend Class Win32
    <System.Runtime.InteropServices.DllImport("WININET", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Public Shared Function InternetGetConnectedState(ByRef lpdwFlags As InternetConnectionState, ByVal dwReserved As Int32) As Boolean
    End Function

    <Flags>
    Enum InternetConnectionState As Integer
        INTERNET_CONNECTION_MODEM = &H1
        INTERNET_CONNECTION_LAN = &H2
        INTERNET_CONNECTION_PROXY = &H4
        INTERNET_RAS_INSTALLED = &H10
        INTERNET_CONNECTION_OFFLINE = &H20
        INTERNET_CONNECTION_CONFIGURED = &H40
    End Enum

End Class
