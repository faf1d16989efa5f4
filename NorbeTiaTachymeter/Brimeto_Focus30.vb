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
''' Telemetrie, Auto_einloggen, Tracklight and Trackingmodus are not overridden and keep the base
''' class values.
''' </summary>
Public NotInheritable Class Brimeto_Focus30
    Inherits Brimeto_TPSDK_Tachymeter

    ''' <summary>
    ''' The base class constructor runs before this body, so code in the base constructor cannot see
    ''' the model type or driver file name set here; only members called later do.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.BRIMETO_Focus30
        ' Resolved by LoadDriver under lib\brasatec\Drivers.
        TPSDK_Treiber_DLL = "Brimeto.Brasatec.Driver.CarpoBased.Driver.Focus30.Windows.dll"
    End Sub

    ''' <summary>
    ''' Each override here returns a constant True, so the answer holds for every Focus30 instance,
    ''' whether or not a sensor is connected or responding.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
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
End Class
