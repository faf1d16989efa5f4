' Marks a Brimeto_SSeries instrument as the video variant. The Brimeto_SSeries constructor runs
' first and sets the driver file, then this one replaces only the instrument type.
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

Public NotInheritable Class Brimeto_SSeries_mit_Video
    Inherits Brimeto_SSeries

    Public Sub New()
        _Tachymetertyp = eTachymetertypen.BRIMETO_SSeries_mit_Video
    End Sub

End Class
