''' <summary>
''' Globale Einstellungen der Tachymetertreiber. Das Programm setzt sie vor dem Laden des Treibers
''' (Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren), die Treiber lesen sie.
''' </summary>
Public NotInheritable Class Parameter

    ''' <summary>
    ''' Messmodus eines Aufrufs von Tachymeter_Basis.Messen. Modi ab Winkel_W messen nur Winkel, wenn
    ''' der Treiber sie nicht vorher umsetzt (IR_Standard_I / RL_Standard_R werden meist zu IR_Standard_F).
    ''' </summary>
    ''' <remarks>Die Namen nach der Leerzeile sind die Namen, unter denen das Programm dieselben Modi
    ''' führt (Messbuttons I, R, W, E, T und die Tastenkürzel I, O, W, E, T).</remarks>
    Public Enum Messmodus
        aktueller_Modus = 0
        IR_Standard_F = 1
        IR_Fast_G = 2
        Winkel_W = 3
        IR_Standard_I = 4
        RL_Standard_R = 5
        E_Modus = 6
        Tracking = 7
        Man_Eingabe = 8
        Messtrupp = 9
        IR_Standard = 10
        IR_Präzise = 11
        RL_Standard = 12
        RL_Präzise = 13

        Richtung_Strecke_Zenit = IR_Standard_I
        Einzelmessung_IRED_Schrägdistanz = IR_Standard_I
        Obj_n_Ang_n = IR_Standard_I
        Achsabsteckung_I = IR_Standard_I
        Mit_Infrarot = IR_Standard_I
        Kontrolle = IR_Standard_I
        Disto = IR_Standard_I
        Messung_mit_anschliessender_Instrumentenpunkteinweisung = IR_Standard_I
        Blitzmessung_ohne_Korrektur = IR_Standard_I
        Richtung_Strecke_Zenit_Reflektorlos = RL_Standard_R
        Einzelmessung_Reflektordistanz = RL_Standard_R
        Obj_n_zu_PNR_n = RL_Standard_R
        Achsabsteckung_O = RL_Standard_R
        trackingmodus_einmalig = RL_Standard_R
        Mit_Reflektor = RL_Standard_R
        Reflektorlos = RL_Standard_R
        Absetzen = RL_Standard_R
        Verlängerung_mit_PNR = RL_Standard_R
        Messung_mit_anschliessender_Rückmessung = RL_Standard_R
        Richtung_Horizontal_Strecke = Winkel_W
        Einzelmessung_Headstation_Winkelmessung = Winkel_W
        Winkelmessung = Winkel_W
        E = E_Modus
        Einzelmessung_Seitenverhältnis = E_Modus
        Obj_n_zu_PNR_E = E_Modus
    End Enum

    ''' <summary>
    ''' Schlüssel der Texteinstellungen in Spezielle_Einstellung.
    ''' </summary>
    ''' <remarks>Die Namen nach der Leerzeile sind die Namen, unter denen das Programm dieselben
    ''' Einstellungen setzt.</remarks>
    Public Enum eSpezielle_Einstellung
        automatisch_Einloggen
        gewähltes_Prisma
        GSI_StandardPrisma
        TPS1100_BR
        Tachymeter_COM_RTS
        DORTATOR_DX_Standardprisma
        ALRINOR_ATR_Modus
        Tachymeter_SchnittstellenLog
        Tachymeter_SchnittstellenLogPfad
        BRIMETO_Funk_COM_Port
        BRIMETO_CheckIDModus
        Prismensuche_Sektor_H
        Prismensuche_Sektor_V
        Joystick_Geschwindigkeit_DORTATOR
        Joystick_Geschwindigkeit_BRIMETO
        PPM_Temperatur
        PPM_Luftdruck
        Statusmeldungen_ausgeben
        Sollwertabsteckung_Interpretiert

        Tachymeter_automatisch_Einloggen = automatisch_Einloggen
        Tachymeter_Prisma = gewähltes_Prisma
        TPSDK_Funk_COM_Port = BRIMETO_Funk_COM_Port
        Tachymeter_CheckIDMode = BRIMETO_CheckIDModus
        Topcon_Sektor_H = Prismensuche_Sektor_H
        Suchsektor_H = Prismensuche_Sektor_H
        SuchsektorH = Prismensuche_Sektor_H
        Topcon_Sektor_V = Prismensuche_Sektor_V
        Suchsektor_V = Prismensuche_Sektor_V
        SuchsektorV = Prismensuche_Sektor_V
        Tachymeter_Joystick_Geschwindigkeit_DORTATOR = Joystick_Geschwindigkeit_DORTATOR
        Dortator_Geschwindigkeitsvorgabe = Joystick_Geschwindigkeit_DORTATOR
        Tachymeter_Joystick_Geschwindigkeit = Joystick_Geschwindigkeit_BRIMETO
        JoystickSpeed = Joystick_Geschwindigkeit_BRIMETO
    End Enum

    ''' <summary>
    ''' Gedeutete Einstellung "Sollwertabsteckung": nur "1" heißt Hz und V anfahren, alles andere
    ''' (auch "0" = nur Hz) ergibt FEHLER, bei dem der Zenitwinkel bleibt.
    ''' </summary>
    Public Enum eSollwertabsteckung
        FEHLER = 0
        Hz_V_anfahren = 1
    End Enum

    Private Shared ReadOnly _Spezielle_Einstellungen As New Dictionary(Of eSpezielle_Einstellung, String)

    ''' <summary>
    ''' Eine nie gesetzte Einstellung ist ein leerer Text.
    ''' </summary>
    Public Shared Property Spezielle_Einstellung(Einstellung As eSpezielle_Einstellung) As String
        Get
            SyncLock _Spezielle_Einstellungen
                Dim Wert As String = Nothing
                If _Spezielle_Einstellungen.TryGetValue(Einstellung, Wert) Then Return Wert
            End SyncLock
            Return String.Empty
        End Get
        Set(value As String)
            SyncLock _Spezielle_Einstellungen
                _Spezielle_Einstellungen(Einstellung) = value
            End SyncLock
        End Set
    End Property

    Public Shared ReadOnly Property Sollwertabsteckung_Interpretiert As eSollwertabsteckung
        Get
            If Spezielle_Einstellung(eSpezielle_Einstellung.Sollwertabsteckung_Interpretiert) = "1" Then Return eSollwertabsteckung.Hz_V_anfahren
            Return eSollwertabsteckung.FEHLER
        End Get
    End Property

    ''' <summary>
    ''' Prisma aus Parameter\Prismen.xml bzw. vom Instrument. Wie im Programm steht der Name des
    ''' XML-Eintrags in Additionskonstante und seine Kennung in Bezeichnung.
    ''' </summary>
    Public Class Prisma_aus_XML
        Public Property Bezeichnung As String = String.Empty
        Public Property Additionskonstante As String = String.Empty
        Public Property ID As String = String.Empty
    End Class

    ''' <summary>
    ''' Die Prismen aus Parameter\Prismen.xml; das Programm füllt die Liste bei jedem Laden des Treibers neu.
    ''' </summary>
    Public Shared Prismenliste_aus_XML As New List(Of Prisma_aus_XML)

    ''' <summary>
    ''' Fenster, an das die Treiber ihre Wartedialoge hängen.
    ''' </summary>
    Public Shared ParentForm As Form = Nothing

    ''' <summary>
    ''' Die eingestellte Verbindung zum Tachymeter.
    ''' </summary>
    Public NotInheritable Class Verbindung

        Public Enum eVerbindungsart
            seriell
            USB
            Bluetooth
            Funk
            TCP_IP
            WIFI

            Kabel = seriell
        End Enum

        Public Shared Verbindungsart As eVerbindungsart = eVerbindungsart.seriell
        Public Shared COM_Port As String = String.Empty
        Public Shared Bluetooth_DeviceAddress As String = "0"
        Public Shared Bluetooth_DeviceName As String = String.Empty
        Public Shared Funk_Kanal As String = String.Empty
        Public Shared Funk_Linknummer As String = String.Empty
        Public Shared Funk_NetzwerkID As String = String.Empty
        Public Shared Funk_externer_Empfänger As Boolean = False
        Public Shared ALRINOR_LongRange_Bluetooth_Device As String = String.Empty
        Public Shared TCP_IP_Adresse As String = String.Empty
        Public Shared TCP_IP_Port As Integer
        Public Shared WIFI_SSID As String = String.Empty
        Public Shared WIFI_Kennwort As String = String.Empty

    End Class

End Class
