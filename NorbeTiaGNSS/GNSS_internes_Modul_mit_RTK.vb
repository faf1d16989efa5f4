''' <summary>
''' Built-in module variant that uses corrections. Because mit_Korrekturdaten is True, connecting
''' starts NTRIP and forwards each correction update over the serial port, and disconnecting stops
''' it again.
''' </summary>
Public Class GNSS_internes_Modul_mit_RTK
    Inherits GNSS_internes_Modul

#Region "Empfang"

    Protected Overrides ReadOnly Property mit_Korrekturdaten As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Modul konfigurieren"

    Public Overrides ReadOnly Property NTRIP_Verbindung_konfigurierbar As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Echtzeitkorrekturen"

    ''' <summary>
    ''' Mit dieser Varialbe wird angegeben, ob der ControllerNTRIP vom GNSS-Modul zwingend benötigt wird.
    ''' Eine prinzipielle Unterstützung der ControllerNTRIP bedeutet noch nicht, dass diese auch zwingend benötigt wird.  
    ''' </summary>
    Public Overrides ReadOnly Property ControllerNTRIPErforderlich() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP() As Boolean
        Get
            Return True
        End Get
    End Property


#End Region

End Class
