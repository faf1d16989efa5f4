' Describes the M3 instrument to the shared TPSDK base class. The constructor sets its instrument
' type and driver file name. unterstützt_Batteriestatus, unterstützt_Tracklight and
' unterstützt_Laserpointer return True, and every other capability keeps the base class value.
Imports NorbeTia.Basis
Imports Brimeto.Brasatec
Imports Brimeto.Brasatec.Interfaces
Imports Brimeto.Brasatec.Interfaces.SensorProperties
Imports Brimeto.Brasatec.Interfaces.Power
Imports Brimeto.Brasatec.TotalStation
Imports Brimeto.Brasatec.Optical
Imports Brimeto.Brasatec.Connection
Imports Brimeto.Brasatec.Interfaces.TotalStation
Imports Brimeto.Csi.IO
Imports Brimeto.Csi.IO.Win32
Imports Brimeto.Csi.IO.TCPDataTunnel

Public NotInheritable Class Brimeto_M3
    Inherits Brimeto_TPSDK_Tachymeter

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.BRIMETO_M3
        ' Resolved by LoadDriver under lib\brasatec\Drivers.
        TPSDK_Treiber_DLL = "Brimeto.Brasatec.Driver.CarpoBased.Driver.M3.Windows.dll"
    End Sub

    ''' <summary>
    ''' The flags are constants, and nothing is asked of the connected instrument.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Batteriestatus As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Tracklight As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Laserpointer As Boolean
        Get
            Return True
        End Get
    End Property
End Class
