' Describes the Brimeto_SSeries instruments to the shared TPSDK base class. The constructor sets
' the BRIMETO_SSeries type and this series' driver file name, and nine overridden unterstützt_
' flags return True. The set matches Brimeto_MOCK, except that unterstützt_Tracklight is not
' overridden here. Brimeto_SSeries_mit_Video inherits the driver and every flag and changes only
' the type.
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

''' <summary>
''' Not NotInheritable, because Brimeto_SSeries_mit_Video derives from it. Flags that are not
''' overridden keep their base class values.
''' </summary>
Public Class Brimeto_SSeries
    Inherits Brimeto_TPSDK_Tachymeter

    ''' <summary>
    ''' Runs before the constructor body of Brimeto_SSeries_mit_Video, which then overwrites
    ''' _Tachymetertyp but leaves TPSDK_Treiber_DLL as set here.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.BRIMETO_SSeries
        ' The file name has no folder, so LoadDriver looks for it under lib\brasatec\Drivers below
        ' the application folder.
        TPSDK_Treiber_DLL = "Brimeto.Brasatec.Driver.CarpoBased.Driver.SSeries.Windows.dll"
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
            Return True 'Gesichert: Brimeto S6 Robotic
        End Get
    End Property
End Class
