' Translates between the point-code enumeration and the selected position in the new-point-type
' combobox, and prepares the form for a fresh entry once it is shown. The combobox layout depends
' on the parameter that offers a control-point code, so both directions of the translation check
' that parameter first. A nested class gathers one new point's code, point numbers, attribute
' strings, coordinates and calculation-step ID.
Partial Public Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form


    Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
        Get
            ' With the control-point option on, the list is index 0 Neubestimmung, 1 Kontrollpunkt
            ' and 2 Ignorieren. Without it, the list is 0 Neubestimmung and 1 Ignorieren. Any
            ' other index, including -1 when nothing is selected, reads as Neubestimmung.
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Case 2
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            Else
                Select Case cmbNeupunktArt.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If
        End Get
        Set(value As Berechnungsschritt.mögliche_Punktcodes)
            ' The setter mirrors the getter's index layout. If the control-point option is off,
            ' setting Kontrollpunkt selects index 0, so reading the property back gives
            ' Neubestimmung.
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 2
                    Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            Else
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbNeupunktArt.SelectedIndex = 1
                    Case Else
                        cmbNeupunktArt.SelectedIndex = 0
                End Select
            End If
        End Set
    End Property


    'alle Felder leer, um Neueingabe vorzubereiten / aufzurufen!
    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' In edit mode the loaded values stay untouched. Otherwise only the first point number is
        ' cleared and receives input focus.
        If Not _Bearbeiten_Modus Then
            txtPNR_1.Text = String.Empty

            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_1
            txtPNR_1.SetFocus()
        End If
    End Sub


    Private Class Neupunkt
        Public Punktcode As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
        Public Raute1 As Double, Radius As Double
        Public Parallelpunkt1_PNR As String = ""
        Public PNR As String = "",
            OA As String = "",
            OA_SelectedIndex As Integer,
            SY As String = Nothing,
            ABM As String = Nothing,
            GST As String = Nothing,
            DES As String = Nothing,
            KST As String = Nothing
        Public X As Double, Y As Double, Z As Double
        Public Berechnungsschritt_ID As Integer = -1
    End Class

End Class
