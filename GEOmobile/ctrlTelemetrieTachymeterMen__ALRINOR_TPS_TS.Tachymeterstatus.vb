Partial Public Class ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reads lock, ATR, laser pointer, track light and battery state from the total station and
    ''' shows them; each further query runs only while the previous reception succeeded.
    ''' </summary>
    Public Sub Ermittle_Lock_und_Tachymeterstatus()
        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")
        _Lockstatus_ein = Tachymetertreiber.Lockstatus
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then _ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then _Laserpointer_ein = Tachymetertreiber.Laserpointer_Status
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then _Tracklight_ein = Tachymetertreiber.Tracklight_Status()
        If Tachymetertreiber.unterstützt_Batteriestatus AndAlso Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            _Batteriestatus = Tachymetertreiber.Batteriestatus
        End If
        Zeige_Batteriestatus(_Batteriestatus)
        Zeige_Lockstatus(_Lockstatus_ein)
        Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)
        Zeige_ATR_Status(_ATR_ein)
        Zeige_Tracklight_Status(_Tracklight_ein)
        Zeige_Laserpointer_Status(_Laserpointer_ein)
        Ctrl_Enabled(True)
        If Not Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            Messagebox_mit_Standardbuttons_anzeigen("Tachymeterstatus konnte nicht abgefragt werden!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie die Verbindung bzw. starten die Geräte neu.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If
    End Sub

End Class
