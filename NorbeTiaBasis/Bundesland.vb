''' <summary>
''' Maps two-letter German state abbreviations to an enumeration of the sixteen states and back.
''' Both lookups use one shared dictionary, filled on the first read of
''' Dictionary_KürzelZuBundesland. getBundesland reads it by key, and getKürzel scans it by value.
''' Unmatched input yields eBundesland.unbekannt or Nothing.
''' </summary>
Public Class Bundesland
    Enum eBundesland
        ''' <summary>
        ''' Value 0 is returned for unmatched abbreviations and has no abbreviation of its own in
        ''' the dictionary.
        ''' </summary>
        unbekannt = 0
        Baden_Württemberg = 1
        Bayern = 2
        Berlin = 3
        Brandenburg = 4
        Bremen = 5
        Hamburg = 6
        Hessen = 7
        Mecklenburg_Vorpommern = 8
        Niedersachsen = 9
        Nordrhein_Westfalen = 10
        Rheinland_Pfalz = 11
        Saarland = 12
        Sachsen = 13
        Sachsen_Anhalt = 14
        Schleswig_Holstein = 15
        Thüringen = 16
    End Enum

    ''' <summary>
    ''' Stays Nothing until the property below is first read.
    ''' </summary>
    Private Shared _dictionary_KürzelZuBundesland As Dictionary(Of String, eBundesland)
    Private Shared ReadOnly Property Dictionary_KürzelZuBundesland() As Dictionary(Of String, eBundesland)
        Get
            ' The first read builds all 16 entries, and later reads return the same instance. Add
            ' throws on a repeated key, so each abbreviation can appear only once.
            If _dictionary_KürzelZuBundesland Is Nothing Then
                _dictionary_KürzelZuBundesland = New Dictionary(Of String, eBundesland)
                _dictionary_KürzelZuBundesland.Add("BW", eBundesland.Baden_Württemberg)
                _dictionary_KürzelZuBundesland.Add("BY", eBundesland.Bayern)
                _dictionary_KürzelZuBundesland.Add("BE", eBundesland.Berlin)
                _dictionary_KürzelZuBundesland.Add("BB", eBundesland.Brandenburg)
                _dictionary_KürzelZuBundesland.Add("HB", eBundesland.Bremen)
                _dictionary_KürzelZuBundesland.Add("HH", eBundesland.Hamburg)
                _dictionary_KürzelZuBundesland.Add("HE", eBundesland.Hessen)
                _dictionary_KürzelZuBundesland.Add("MV", eBundesland.Mecklenburg_Vorpommern)
                _dictionary_KürzelZuBundesland.Add("NI", eBundesland.Niedersachsen)
                _dictionary_KürzelZuBundesland.Add("NW", eBundesland.Nordrhein_Westfalen)
                _dictionary_KürzelZuBundesland.Add("RP", eBundesland.Rheinland_Pfalz)
                _dictionary_KürzelZuBundesland.Add("SL", eBundesland.Saarland)
                _dictionary_KürzelZuBundesland.Add("SN", eBundesland.Sachsen)
                _dictionary_KürzelZuBundesland.Add("ST", eBundesland.Sachsen_Anhalt)
                _dictionary_KürzelZuBundesland.Add("SH", eBundesland.Schleswig_Holstein)
                _dictionary_KürzelZuBundesland.Add("TH", eBundesland.Thüringen)
            End If
            Return _dictionary_KürzelZuBundesland
        End Get
    End Property

    ''' <summary>
    ''' The dictionary uses the default case-sensitive comparer, so "BY" gives Bayern but "by" gives
    ''' unbekannt. A Nothing abbreviation makes TryGetValue throw ArgumentNullException.
    ''' </summary>
    Public Shared Function getBundesland(ByVal Kürzel As String) As eBundesland
        Dim _return_bl As eBundesland = Nothing
        Dim _land As eBundesland
        If Bundesland.Dictionary_KürzelZuBundesland.TryGetValue(Kürzel, _land) Then
            _return_bl = _land
        Else
            _return_bl = eBundesland.unbekannt
        End If
        Return _return_bl
    End Function

    ''' <summary>
    ''' Linear scan that returns the first key with a matching value. unbekannt, or any value not in
    ''' the dictionary, returns Nothing.
    ''' </summary>
    Public Shared Function getKürzel(Land As eBundesland) As String
        Dim _return_Kürzel As String = Nothing
        For Each _keyvaluepair As KeyValuePair(Of String, eBundesland) In Bundesland.Dictionary_KürzelZuBundesland
            If _keyvaluepair.Value = Land Then
                _return_Kürzel = _keyvaluepair.Key
                Exit For
            End If
        Next
        Return _return_Kürzel
    End Function

End Class
