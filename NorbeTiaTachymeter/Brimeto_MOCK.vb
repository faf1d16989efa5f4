' Describes a mock total station to the shared TPSDK base class. The constructor sets the
' BRIMETO_Mock instrument type and the mock driver's file name, and all ten overridden
' unterstützt_ flags return True. That is more than any other instrument class here. Flags that
' are not overridden keep the base class value.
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

Public NotInheritable Class Brimeto_MOCK
    Inherits Brimeto_TPSDK_Tachymeter

    ''' <summary>
    ''' ConnectionSettings_initialisieren switches to ConnectionType.Mock, which needs no connection
    ''' parameters, for a sensor whose ToString contains '.mock' in any letter case or whose only
    ''' supported connection type is None.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.BRIMETO_Mock
        ' A plain file name, resolved by LoadDriver under lib\brasatec\Drivers.
        TPSDK_Treiber_DLL = "Brimeto.Brasatec.Driver.MockTotalStation.Windows.dll"
    End Sub

    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Telemetrie As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Batteriestatus As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property unterstützt_Prisma_einloggen As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Auto_einloggen As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Unlike Brimeto_SSeries, this class also overrides unterstützt_Tracklight.
    ''' </summary>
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

    Public Overrides ReadOnly Property unterstützt_Powersearch As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property unterstützt_Trackingmodus As Boolean
        Get
            Return True
        End Get
    End Property
End Class
