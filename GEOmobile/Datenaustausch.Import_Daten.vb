Imports InTheHand.Net
Imports InTheHand.Net.Sockets
Imports InTheHand.Net.Bluetooth
Imports Renvaren.Controls.CommonControls
Imports System.Xml.XPath
Imports GEO_mobile.Protokoll
'Purpose is to save the data of the GEO_mobile for external use/exchange via file within a certain/specified format programatically defined for each surveying load (say, presurvey, survey, ....)
Partial Public NotInheritable Class Datenaustausch

  'Common import data structure for survey/out-data, geometry-data and DB/user settings data
  Public Class Import_Daten
    ''' <summary>
    ''' String fields start as "" so they can be read without a Nothing check.
    ''' </summary>
    Public PNR As String = ""
    Public Y As Double
    Public X As Double
    Public Z As Double
    Public LST As String = ""
    Public HST As String = ""
    Public SY As String = ""
    Public OA As String = ""
    Public ABM As String = ""
    Public GST As String = ""
    Public KST As String = ""
    Public DES As String = ""
    ''' <summary>
    ''' These stay Nothing unless assigned.
    ''' </summary>
    Public Linie As Linie_aus_Datenbank
    Public Beschriftung As Beschriftung_aus_Datenbank
    Public Fläche As Fläche_aus_Datenbank
    ''' <summary>
    ''' Unlike the string fields above, these start as Nothing, not "", so check for Nothing before
    ''' use.
    ''' </summary>
    Public Parametername As String = Nothing
    Public Parameterwert As String = Nothing
  End Class 'Import_Daten

  Partial Public Class Geo8

  End Class


End Class 'Datenaustausch
