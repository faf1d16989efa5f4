' Sets up a total-station driver on the shared TPSDK base class. The constructor sets the
' instrument type and chooses which driver DLL the base class should load. The read-only
' capability properties then tell the caller which features this instrument offers. The shared
' mock flag is decided once per process, and only while a debugger is attached. Every later
' instance reuses that choice.
Option Strict On
Option Explicit On


Imports Brimeto.Brasatec.Interfaces.TotalStation
Imports NorbeTia
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Tachymeter.Tachymeter_Basis
Imports NorbeTia.Tachymeter.Base_zu_Bezahlen

Public NotInheritable Class Brimeto_SXSeries : Inherits Brimeto_TPSDK_Tachymeter

    ''' <summary>
    ''' MOCK-Treiber bei Debugging einsetzen?
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _DEBUG_Mocktreiber As Boolean? = Nothing


    ''' <summary>
    ''' GERÄTE-ABHÄNGIG (classspezifischer Konstruktor)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        MyBase.New()

        _Tachymetertyp = eTachymetertypen.BRIMETO_SXSeries

        'MOCK-Treiber nutzen? ==> Abfrage!
        Dim hinweis As String
        ' Without an attached debugger there is no prompt. The flag keeps its earlier value, or
        ' stays Nothing, which selects the productive driver below.
        If System.Diagnostics.Debugger.IsAttached Then
            If _DEBUG_Mocktreiber Is Nothing Then
                'Konfiguration einmalig abfragen!
                hinweis = "DEBUG-Abfrage:" & System.Environment.NewLine &
                          System.Environment.NewLine &
                          "MOCK-Treiber verwenden?"
                Select Case Funktionen.Messagebox_mit_Standardbuttons_anzeigen(hinweis,
                                                                               MessageBoxButtons.YesNo,
                                                                               MessageBoxDefaultButton.Button1,
                                                                               MessageBoxIcon.Question,
                                                                               MessageBoxDefaultButton.Button3)
                    ' Any other result, such as No or closing the dialog, stores False. The flag
                    ' is then no longer Nothing, so later instances are not asked again.
                    Case MsgBoxResult.Yes
                        _DEBUG_Mocktreiber = True
                    Case Else
                        _DEBUG_Mocktreiber = False
                End Select
            End If 'IF _DEBUG_Mocktreiber IS NOTHING THEN
        End If 'IF SYSTEM.DIAGNOSTICS.DEBUGGER.ISATTACHED then

        'TPSDK-Treibernamen automatisch einpflegen!
        If _DEBUG_Mocktreiber IsNot Nothing AndAlso CBool(_DEBUG_Mocktreiber) Then
            'DEBUG-Treiber:
            TPSDK_Treiber_DLL = "Brimeto.Brasatec.Driver.MockTotalStation.Windows.dll"
        Else
            'Produktiver Treiber (not MOCK!):
            TPSDK_Treiber_DLL = "Brimeto.Brasatec.Driver.XNPSharp.SXSeries.Windows.dll"
        End If

    End Sub 'NEW


    Public Overrides ReadOnly Property unterstützt_Anfahren As Boolean
        Get
            'Fernanfahren = Pflicht bei diesem Messsystem!
            Return True
        End Get
    End Property


    ''' <summary>
    ''' These capability flags return True unconditionally. They do not depend on the connected
    ''' sensor or the connection state.
    ''' </summary>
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
    ''' The sensor name is queried on every read. A name containing the model code checked here
    ''' reports no laser pointer.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_Laserpointer As Boolean
        Get
            '10.08.2018|SX10: kein Laserpointer!
            Try
                'Kein Laserpointer beim SX10:
                If SensorName().Contains("SX10") Then Return False

            Catch ex As Exception
                'Fehler: kann unter bestimmten Bedingungen nicht abgefragt werden

            End Try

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


    ''' <summary>
    ''' Returning True tells callers this instrument offers only the video view.
    ''' </summary>
    Public Overrides ReadOnly Property unterstützt_ausschließlich_Videoansicht As Boolean
        Get
            'BrimetoSX10 und BrimetoSX12 werden immer nur mit Video ausgeliefert.
            Return True
        End Get
    End Property

End Class 'Brimeto_SXSeries
