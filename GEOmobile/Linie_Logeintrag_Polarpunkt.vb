''' <summary>
''' Holds plain data records. Linie_aus_Datenbank is a line between two point numbers with a type, a
''' radius and a manual-entry flag. Messwerte_Log_Eintrag is a read-only log entry that ties a
''' Berechnung to a point number, error text and its position in a named measurement stack.
''' Polarpunkt is a polar point with attributes, coordinates, measurement metadata and up to two
''' sets of measured values. Polarpunkt also has checks that tell whether either value set or any
''' attribute was actually filled, treating defaults such as 0, 100 or blank text as empty.
''' </summary>
Public NotInheritable Class Linie_aus_Datenbank
  Public ID As Int32 = -1
  Public PNR1 As String = String.Empty
  Public PNR2 As String = String.Empty
  Public Art As String = String.Empty
  Public Radius As Double
  Public manuell_angelegt As Boolean
End Class

''' <summary>
''' All values are set once in the constructor and exposed only through read-only properties, so an
''' entry cannot be changed after it is created.
''' </summary>
Public NotInheritable Class Messwerte_Log_Eintrag
  Private _zugehörige_Berechnung As Berechnung
  Private _PNR As String = ""
  Private _FehlerInfo As String = ""
  Private _Meßstapel As String = ""
  Private _Berechnung_Index_in_Meßstapel As Int32 = 0

  Public ReadOnly Property zugehörige_Berechnung() As Berechnung
    Get
      Return _zugehörige_Berechnung
    End Get
  End Property

  Public ReadOnly Property PNR() As String
    Get
      Return _PNR
    End Get
  End Property

  Public ReadOnly Property FehlerInfo() As String
    Get
      Return _FehlerInfo
    End Get
  End Property

  Public ReadOnly Property Meßstapel() As String
    Get
      Return _Meßstapel
    End Get
  End Property

  Public ReadOnly Property Berechnung_Index_in_Meßstapel As Integer
    Get
      Return _Berechnung_Index_in_Meßstapel
    End Get
  End Property

  ''' <summary>
  ''' Copies all five arguments unchanged; the stack name is stored under Meßstapel and no argument
  ''' is checked for Nothing.
  ''' </summary>
  Public Sub New(zugehörige_Berechnung As Berechnung, PNR As String, FehlerInfo As String, Meßstapelname As String, Berechnung_Index_in_Meßstapel As Int32)
    _zugehörige_Berechnung = zugehörige_Berechnung
    _PNR = PNR
    _FehlerInfo = FehlerInfo
    _Meßstapel = Meßstapelname
    _Berechnung_Index_in_Meßstapel = Berechnung_Index_in_Meßstapel
  End Sub
End Class

''' <summary>
''' String fields start as String.Empty rather than Nothing, so the Trim checks in
''' Eigenschaften_vorhanden only meet Nothing if a caller assigns it explicitly.
''' </summary>
Public NotInheritable Class Polarpunkt
  Public PNR As String = String.Empty
  Public OA As String = String.Empty
  Public OA_SelectedIndex As Int32
  Public SY As String = String.Empty
  Public ABM As String = String.Empty
  Public GST As String = String.Empty
  Public DES As String = String.Empty
  Public KST As String = String.Empty
  Public LST As String = String.Empty
  Public HST As String = String.Empty
  Public X_Koordinate As Double
  Public Y_Koordinate As Double
  Public Z_Koordinate As Double
  ''' <summary>
  ''' A new point starts with the Neubestimmung point code unless a caller changes it.
  ''' </summary>
  Public Punktcode_SelectedIndex As Berechnungsschritt.mögliche_Punktcodes = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
  Public Reflektorhöhe As Double
  Public Bemerkung As String = String.Empty
  Public Bemerkung_zur_Absteckung As String = String.Empty
  ''' <summary>
  ''' In der Datenbank eindeutige ID
  ''' </summary>
  Public ID As Int32 = -1
  ''' <summary>
  ''' In der Datenbank eindeutige ID des Berechnungsschritts
  ''' </summary>
  Public BerechnungsschrittID As Int32 = -1
  ''' <summary>
  ''' Ziel hat ausschließlich Koordinaten, die sich auf das ALT-Gebiet beziehen
  ''' (notwendig für die Reflektorhöhe, legt fest ob das ALT-Äquipotenzial abgezogen werden muß um auf das GXX-Äquipotenzial zu kommen [da ja GVB-Instrumentenhöhe])
  ''' </summary>
  Public Ziel_ALT_Koordinaten As Boolean
  ''' <summary>
  ''' Each instance gets its own lists, so entries added to one point never appear in another.
  ''' </summary>
  Public Linienerfassungen As New List(Of Linienerfassung)

  Public Messung_PPM As Double
  Public Messung_Prismenkonstante As Double

  Public Messung_Datum As Date
  Public Messung_Prismenname As String = String.Empty

  Public Foto_Dateinamen As New List(Of String)

  ''' <summary>
  ''' Alle Messdaten
  ''' </summary>
  Public Messdaten As New clsMessdaten
  ''' <summary>
  ''' Messdaten 1 (Hin- oder Rückmessung)
  ''' </summary>
  Public NotInheritable Class clsMessdaten
    Public S As Double
    Public R As Double
    Public Z As Double
    ''' <summary>
    ''' Messdaten 2 (Rück- oder Hinmessung)
    ''' </summary>
    Public S2 As Double
    Public R2 As Double
    ''' <summary>
    ''' Z2 starts at 100, which Messdaten_S2R2Z2_vorhanden counts as empty, so a fresh object
    ''' reports no second value set, just as Z starting at 0 reports no first set.
    ''' </summary>
    Public Z2 As Double = 100
    Public Exz_Lin As Double
    Public Exz_Seit As Double

    ''' <summary>
    ''' Slots of the line-and-angle measurement (frmPolarpunktberechnung._GW_Messdaten): the two
    ''' points of the reference line, then the measured point.
    ''' </summary>
    Public Enum GW_PunkteReihenfolge As Integer
      HP1 = 0
      HP2 = 1
      P = 2
    End Enum
  End Class

  ''' <summary>
  ''' True as soon as one value of the first set is meaningful; Z counts as empty at both 0 and 100.
  ''' Example: S=0, R=0, Z=100 gives False, while Z=99.5 gives True.
  ''' </summary>
  Public Function Messdaten_SRZ_vorhanden() As Boolean
    If Messdaten.S <> 0 Then Return True
    If Messdaten.R <> 0 Then Return True
    If Messdaten.Z <> 0 AndAlso Messdaten.Z <> 100 Then Return True
    Return False
  End Function
  ''' <summary>
  ''' Same rule as Messdaten_SRZ_vorhanden, applied to S2, R2 and Z2.
  ''' </summary>
  Public Function Messdaten_S2R2Z2_vorhanden() As Boolean
    If Messdaten.S2 <> 0 Then Return True
    If Messdaten.R2 <> 0 Then Return True
    If Messdaten.Z2 <> 0 AndAlso Messdaten.Z2 <> 100 Then Return True
    Return False
  End Function
  ''' <summary>
  ''' Looks only at OA, SY, ABM, GST, DES, KST and Bemerkung, and text made only of spaces counts as
  ''' empty. LST, HST, Bemerkung_zur_Absteckung and the coordinates do not make this return True.
  ''' </summary>
  Public Function Eigenschaften_vorhanden() As Boolean
    If OA IsNot Nothing AndAlso OA.Trim <> String.Empty Then Return True
    If SY IsNot Nothing AndAlso SY.Trim <> String.Empty Then Return True
    If ABM IsNot Nothing AndAlso ABM.Trim <> String.Empty Then Return True
    If GST IsNot Nothing AndAlso GST.Trim <> String.Empty Then Return True
    If DES IsNot Nothing AndAlso DES.Trim <> String.Empty Then Return True
    If KST IsNot Nothing AndAlso KST.Trim <> String.Empty Then Return True
    If Bemerkung IsNot Nothing AndAlso Bemerkung.Trim <> String.Empty Then Return True
    Return False
  End Function

  ''' <summary>
  ''' Only LST, HST and Reflektorhöhe come from the arguments; every other field keeps its
  ''' initializer, including the -1 IDs.
  ''' </summary>
  Public Sub New(ByVal Default_LST As String, ByVal Default_HST As String, ByVal Reflektorhöhe_Vorschlag As Double)
    LST = Default_LST
    HST = Default_HST
    Me.Reflektorhöhe = Reflektorhöhe_Vorschlag
  End Sub
End Class
