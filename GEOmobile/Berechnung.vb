''' <summary>
''' Holds one calculation record tied to a file name and type, and stores it through the shared SQL
''' access object. Speichern saves the record and keeps the ID the database returns. Löschen removes
''' the record by that ID, so Speichern has to run first. Both report errors through Fehlerdialog
''' and return False instead of throwing.
''' </summary>
Public NotInheritable Class Berechnung
    ''' <summary>
    ''' -1 marks a record not yet stored; Löschen skips the database while it stays -1.
    ''' </summary>
    Public ID As Int32 = -1

    Public Enum Typdefinitionen
        None = 0
        ''' <summary>
        ''' Int32.MinValue is the default Typ, so a record built without a type keeps this value.
        ''' </summary>
        Dateibeginn = Int32.MinValue
        ' -------------- Berechnungstypen

        ' ----------- DC 
        orthogonale_Kleinpunktberechnung = 6

        ' ---------- DD
        Flächenberechnung = 9

        '------------ DG
        Geraden_Parallelenschnitt = 12
        Kreis_Geradenschnitt = 13

        '------------ DH
        Bogenschnitt = 14

        '------------ DI
        Kreisbogenberechnung = 15

        '------------ DL
        Mivimextion = 17

        '------------ DM
        Richtungswinkel_und_Entfernung = 19


        ' ---------- Module (DK)
        Ziele_erfassen = 103
        GPS_erfassen = 104

        Linienaustausch = 105
        Fotoaustausch = 106
    End Enum

    Public Typ As Typdefinitionen = Typdefinitionen.Dateibeginn
    Public Datei As String = String.Empty
    ''' <summary>
    ''' Set when the object is created, so it holds creation time, not save time.
    ''' </summary>
    Public Datum As Date = Now
    Public Aktiv As Boolean = True
    Public Bemerkung As String = String.Empty
    Private _Info_Ausgeben As Boolean = True

    ''' <summary>
    ''' Only six types return the stored flag; any other type reads False whatever was set, e.g.
    ''' Kreisbogenberechnung set to True still returns False.
    ''' </summary>
    Public Property Info_Ausgeben As Boolean
        Get
            Select Case Typ
                Case Berechnung.Typdefinitionen.Dateibeginn
                    Return _Info_Ausgeben
                Case Berechnung.Typdefinitionen.Mivimextion
                    Return _Info_Ausgeben
                Case Berechnung.Typdefinitionen.Richtungswinkel_und_Entfernung
                    Return _Info_Ausgeben
                Case Berechnung.Typdefinitionen.Ziele_erfassen, Berechnung.Typdefinitionen.GPS_erfassen
                    Return _Info_Ausgeben
                Case Berechnung.Typdefinitionen.Flächenberechnung
                    Return _Info_Ausgeben
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            _Info_Ausgeben = value
        End Set
    End Property

    Public Function Speichern() As Boolean
        Try
            ' Nothing is saved for an empty or "0" file name, or one ending in m00 in any letter
            ' case; the caller gets False with no dialog.
            If Me.Datei = "" OrElse Me.Datei.ToLower.EndsWith("m00") OrElse Me.Datei = "0" Then
                Return False
            End If
            ' ID is overwritten before the check, so a negative result stays in ID and Löschen
            ' then skips the database.
            Me.ID = Globale_Objekte.SQL_Datenbankzugriff.setBerechnung(Me)
            If Me.ID <= -1 Then
                Throw New IndexOutOfRangeException("ID < 0")
            End If
        Catch ex As Exception
            Call Fehlerdialog(ex, "Berechnung konnte nicht gespeichert werden!")
            Return False
        End Try
        Return True
    End Function
    Public Function Löschen() As Boolean
        Try
            If Me.ID > -1 Then
                Call Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnung(Me.ID)
            End If
        Catch ex As Exception
            Call Fehlerdialog(ex, "Berechnung konnte nicht gelöscht werden!")
            Return False
        End Try
        Return True
    End Function

    Public Sub New(ByVal Dateiname As String, Optional ByVal BerechnungsTyp As Typdefinitionen = Typdefinitionen.Dateibeginn)
        MyBase.New()
        Datei = Dateiname
        Typ = BerechnungsTyp
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
End Class
