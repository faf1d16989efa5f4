''' <summary>
''' Robotikfähiger Tachymeter von Dortator
''' </summary>
Public Class Dortator_IX_Robotik

    Inherits Dortator_DX_kompatibel

    ''' <summary>
    ''' Sets the type tag that shared code compares against, and 38400 baud as the starting serial
    ''' speed.
    ''' </summary>
    Public Sub New()
        _Tachymetertyp = eTachymetertypen.Dortator_IX_Robotik
        Baudrate = 38400 ' Vorgabewert
    End Sub

    ''' <summary>
    ''' This property and the capability properties after it each return True unconditionally.
    ''' Callers therefore treat turning, telemetry, battery status, prism lock, automatic lock, ATR,
    ''' tracklight, laser pointer, power search, level and tracking mode as available on this model.
    ''' </summary>
    Overrides ReadOnly Property unterstützt_Anfahren() As Boolean
        Get
            Return True
        End Get

    End Property

    Overrides ReadOnly Property unterstützt_Telemetrie() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Batteriestatus() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Prisma_einloggen() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Auto_einloggen() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_ATR_Automatik() As Boolean
        Get

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Tracklight unterstützt (NIVEAU / TRACKLIGHT ON)?
    ''' </summary>
    Overrides ReadOnly Property unterstützt_Tracklight() As Boolean
        Get

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Rote Laserdiode unterstützt? (NIVEAU / GRIP ON)?
    ''' </summary>
    Overrides ReadOnly Property unterstützt_Laserpointer() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Powersearch() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Libelle() As Boolean
        Get

            Return True
        End Get
    End Property

    Overrides ReadOnly Property unterstützt_Trackingmodus() As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Reads the instrument's current reflector setting and derives the wanted additive constant
    ''' from the selected prism. It writes a new setting only when the two differ, and afterwards it
    ''' may start a prism search.
    ''' </summary>
    Protected Overrides Sub Infrarotmessung_Prisma_einstellen()
        ' Im Hintergrud die zur Infrarotmessung notwendige Zielkonstante einstellen

        Dim sAntwort As String = String.Empty
        Dim sAktuelle_Zielkonstante As String = String.Empty
        Dim sAktueller_Reflektormodus As String = String.Empty
        Dim sKorrekte_Zielkonstante As String = String.Empty
        Dim objPrisma As Parameter.Prisma_aus_XML = Nothing

        Const iTimeout_ms As Integer = 2500
        Dim bit_result As Boolean = True

        ' A result other than "0" forces the rewrite below, whatever the constant comparison there
        ' gives.
        sAntwort = aktuell_eingestellter_Reflektormodus(sAktuelle_Zielkonstante, sAktueller_Reflektormodus)

        objPrisma = gewähltes_Prisma()
        ' Stays "0" when no prism is selected, when its constant is not numeric, or when parsing
        ' throws, because the exception is swallowed.
        sKorrekte_Zielkonstante = "0"
        If objPrisma IsNot Nothing AndAlso IsNumeric(objPrisma.Additionskonstante) Then
            Try
                ' The constant is in metres and is sent in millimetres with a dot, e.g.
                ' "-0.0344" becomes -34.4 and then "-34.4". Commas are turned into dots and the
                ' value is parsed and formatted independently of the current culture.
                sKorrekte_Zielkonstante = (Double.Parse(objPrisma.Additionskonstante.Replace(",", "."), Globalization.CultureInfo.InvariantCulture) * 1000).ToString(Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception

            End Try
        End If

        ' The comparison is textual, so the ".0" variant accepts a current "0.0" for a target of
        ' "0". A current "-34.4" against a target of "-34.4" sends nothing.
        If sAntwort <> "0" OrElse (sAktuelle_Zielkonstante <> sKorrekte_Zielkonstante And sAktuelle_Zielkonstante <> sKorrekte_Zielkonstante + ".0") Then
            Dim sDaten As String = String.Empty

            If objPrisma IsNot Nothing Then 'Prisma mit richtiger Konstante einstellen

                ' The joystick call with both speeds at zero is made only when the status was "0",
                ' right before the new constant is sent.
                If sAntwort = "0" Then
                    Joystick_Geschwindigkeit_ändern(0, 0) 'Zum Ermitteln der Eingestellten Prisma-ADD
                End If

                bit_result = SchnittstellenManager_sende_Daten("*/PG 0," & sKorrekte_Zielkonstante & "," & vbCr & vbLf, 5000)    'neue Konstante einstellen,immer in Milimeter und Grad
                If bit_result Then
                    bit_result = SchnittstellenManager_empfange_Daten(sDaten, , iTimeout_ms)
                End If
            Else
                ' Without a selected prism, "/C 0" is sent instead of a constant; its reply is
                ' likewise received and not inspected.
                bit_result = SchnittstellenManager_sende_Daten("/C 0" & vbCr + vbLf, 5000) 'Reflektorlos
                If bit_result Then
                    bit_result = SchnittstellenManager_empfange_Daten(sDaten, , iTimeout_ms)
                End If

            End If

        End If

        ' Runs whether or not the setting above succeeded. With automatic lock on and no lock
        ' present, a standard prism search starts.
        If automatisch_Einloggen Then
            If Not Lockstatus() Then
                Prismensuche(ePrismensucheModus.Standard)
            End If
        End If
    End Sub
End Class
