' Loads ten RGB colour settings from an INI source and shows each one as the background colour of
' a button, five for the GST keys and five for the DES keys. Each key is read through
' Lese_INI_Wert, with a default built from a named colour. The value is expected as "R,G,B", split
' and converted with Color.FromArgb. Any value that cannot be used this way makes the button
' white.
Imports Nini.Config

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Lesen GEOINT_INI "

    ''' <summary>
    ''' Both loops follow the same pattern: pick the key and default for the index, parse the text,
    ''' then assign the colour to the matching button.
    ''' </summary>
    Private Sub Lese_GEOINT_INI_Farben(ByVal INI As IniConfigSource)
        Dim Zaehler1 As Integer
        Dim Wert As String
        Dim F() As String
        Dim Farbe As Color

        For Zaehler1 = 1 To 5 Step 1

            Wert = String.Empty
            Select Case Zaehler1
                Case 1
                    ' The default is the colour's channels joined by commas, so Green gives
                    ' "0,128,0" and Orange gives "255,165,0".
                    Wert = Lese_INI_Wert(INI, "GST_Farbe1", Color.Green.R & "," & Color.Green.G & "," & Color.Green.B, False)
                Case 2
                    Wert = Lese_INI_Wert(INI, "GST_Farbe2", Color.Orange.R & "," & Color.Orange.G & "," & Color.Orange.B, False)
                Case 3
                    Wert = Lese_INI_Wert(INI, "GST_Farbe3", Color.Red.R & "," & Color.Red.G & "," & Color.Red.B, False)
                Case 4
                    Wert = Lese_INI_Wert(INI, "GST_Farbe4", Color.White.R & "," & Color.White.G & "," & Color.White.B, False)
                Case 5
                    Wert = Lese_INI_Wert(INI, "GST_Farbe5", Color.White.R & "," & Color.White.G & "," & Color.White.B, False)
            End Select

            F = Split(Wert, ",")

            ' Only exactly three parts are accepted: "0,128" (two parts) and "0,128,0,5" (four
            ' parts) both fall through to white.
            If F.Length = 3 Then
                Try
                    ' Non-numeric text makes CInt throw, and a channel outside 0 to 255, such as
                    ' "300,0,0", makes FromArgb throw; both cases end in white.
                    Farbe = Color.FromArgb(CInt(F(0)), CInt(F(1)), CInt(F(2)))
                Catch ex As Exception
                    Farbe = Color.White
                End Try
            Else
                Farbe = Color.White
            End If

            Select Case Zaehler1
                Case 1
                    cmdGST_Farbe_1.BackColor = Farbe
                Case 2
                    cmdGST_Farbe_2.BackColor = Farbe
                Case 3
                    cmdGST_Farbe_3.BackColor = Farbe
                Case 4
                    cmdGST_Farbe_4.BackColor = Farbe
                Case 5
                    cmdGST_Farbe_5.BackColor = Farbe
            End Select

        Next

        ' This loop repeats the first one for the DES keys and DES buttons, with the same five
        ' defaults.
        For Zaehler1 = 1 To 5 Step 1

            Wert = String.Empty
            Select Case Zaehler1
                Case 1
                    Wert = Lese_INI_Wert(INI, "DES_Farbe1", Color.Green.R & "," & Color.Green.G & "," & Color.Green.B, False)
                Case 2
                    Wert = Lese_INI_Wert(INI, "DES_Farbe2", Color.Orange.R & "," & Color.Orange.G & "," & Color.Orange.B, False)
                Case 3
                    Wert = Lese_INI_Wert(INI, "DES_Farbe3", Color.Red.R & "," & Color.Red.G & "," & Color.Red.B, False)
                Case 4
                    Wert = Lese_INI_Wert(INI, "DES_Farbe4", Color.White.R & "," & Color.White.G & "," & Color.White.B, False)
                Case 5
                    Wert = Lese_INI_Wert(INI, "DES_Farbe5", Color.White.R & "," & Color.White.G & "," & Color.White.B, False)
            End Select

            F = Split(Wert, ",")

            If F.Length = 3 Then
                Try
                    Farbe = Color.FromArgb(CInt(F(0)), CInt(F(1)), CInt(F(2)))
                Catch ex As Exception
                    Farbe = Color.White
                End Try
            Else
                Farbe = Color.White
            End If

            Select Case Zaehler1
                Case 1
                    cmdDES_Farbe_1.BackColor = Farbe
                Case 2
                    cmdDES_Farbe_2.BackColor = Farbe
                Case 3
                    cmdDES_Farbe_3.BackColor = Farbe
                Case 4
                    cmdDES_Farbe_4.BackColor = Farbe
                Case 5
                    cmdDES_Farbe_5.BackColor = Farbe
            End Select

        Next

    End Sub

#End Region

End Class
