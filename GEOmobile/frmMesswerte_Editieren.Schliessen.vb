' On closing, the form stores its point-code averaging choice in the global parameters and stops
' its button-click stopwatch.
Imports System.Data.SqlClient
Imports InTheHand.Net
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports NorbeTia.Basis.modDarstellungswerte

Partial Public Class frmMesswerte_Editieren
	Inherits MideVo_Controls.Form

	Private Sub frmMesswerte_Editieren_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		' The choice is saved as the text "1" or "0", not as a Boolean.
		Globale_Objekte.Parameter.Vorwahl_Auswertung_MittelungPunktcodes = If(chkMittelung_Punktcodes.Checked, "1", "0")
		_Stopwatch_Zeit_seit_letztem_ButtonKlick.Stop()
	End Sub

End Class
