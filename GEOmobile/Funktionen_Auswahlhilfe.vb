' Loads twelve XML parameter files once into a shared list, and the position of each file in that
' list matches the order of the Typ enumeration. It then turns the entries of one file at a time
' into lists of XML_Objekt, each with a Bezeichnung, a Kennung and Zuständige_Stellen values.
' XML_Liste_zu_Typ is the entry point. It calls Lade_XMLs, then returns the cached list for a Typ
' or has Lade_Auswahltyp parse that list through Ermittle_XML_Objekte and store it.
' Zuständige_Stelle_auswerten filters a list in place to one Zuständige_Stelle value and writes it
' back to the cache, so later lookups see the filtered list.
Option Strict On

Public Class Funktionen_Auswahlhilfe
    ''' <summary>
    ''' Each member's numeric value is used as an index into XML_Liste, XML_Objekt_Listen and
    ''' XML_letzte_zuständige_Stelle, so the member order must match the file order in Lade_XMLs.
    ''' </summary>
    Public Enum Typ
        Abmarkungsarten
        Genauigkeitsstufe
        UnterstuetzeAlkisPunktObjekte
        ZustaendigeStelle
        AlkisObjekte
        Herkunft
        Koordinatenstatus
        Symbolcode
        Höhenstatus
        Reflektorhöhen_bzw_Antennenhöhen
        Prismen
        Exzentren
    End Enum

    Public Shared Sub Lade_XMLs()
        ' Loading happens once, and the check looks only at XML_Liste, so the slot lists below are
        ' also filled just once.
        If Globale_Objekte.Auswahlhilfe.XML_Liste Is Nothing Then
            ' The order of names is the order of Typ: entry i is read for the Typ with value i, so
            ' "SY.xml" at position 7 serves Typ.Symbolcode.
            Dim XML_Datei() As String =
                {
                    "ABM.xml",
                    "GST.xml",
                    "UnterstuetzteAlkisPunktObjekte.xml",
                    "ZustaendigeStelle.xml",
                    "AlkisObjekte.xml",
                    "DES.xml",
                    "KST.xml",
                    "SY.xml",
                    "HST.xml",
                    "RH.xml",
                    "Prismen.xml",
                    "Exzentren.xml"
            }

            Globale_Objekte.Auswahlhilfe.XML_Liste = New List(Of Xml.XmlDocument)
            For i As Integer = 0 To XML_Datei.Length - 1
                ' hier die Datei suchen.Ausgabe als xml (Root), d.h. bei jedem Aufruf einer Datei wird die xml zurückgeliefert und in xml_liste gespeichert
                'xml wird als Root des jeweiligen xml Files interpretiert. D.h die xml wird vorher (xml) geleert und von Datei geladen (also das Root angelegt
                '<root>
                '    <KOS-Objekte xml:space="preserve">                              ' das ist eigentlich die xml
                '    . . . 
                '  </KOS-Objekte>
                '</root>
                If XML_Datei(i) = "" Then Exit For
                ' A missing or unreadable file gives Nothing, which is still added so that later
                ' files keep their Typ index; Ermittle_XML_Objekte then returns an empty list for
                ' it.
                Dim xml_Dokument As Xml.XmlDocument = Lade_XML_aus_Verzeichnis(XML_Datei(i))
                Globale_Objekte.Auswahlhilfe.XML_Liste.Add(xml_Dokument)
            Next

            ' Adds a slot for every index from 0 up to and including the number of Typ values;
            ' Nothing marks a list not yet parsed, and -1 means no Zuständige_Stelle filter has
            ' been recorded.
            For i As Integer = 0 To [Enum].GetValues(GetType(Funktionen_Auswahlhilfe.Typ)).Length()
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen.Add(Nothing)
                Globale_Objekte.Auswahlhilfe.XML_letzte_zuständige_Stelle.Add(-1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks for the name as given, relative to the working directory, first and then under
    ''' ParameterPfad. It returns Nothing if neither exists, or if reading or parsing fails, in
    ''' which case an error dialog is shown first.
    ''' </summary>
    Private Shared Function Lade_XML_aus_Verzeichnis(Dateiname As String) As Xml.XmlDocument
        Try
            Dim Pfad As String = Dateiname
            If Not System.IO.File.Exists(Pfad) Then
                If System.IO.File.Exists(System.IO.Path.Combine(Globale_Objekte.ParameterPfad, Pfad)) Then
                    Pfad = System.IO.Path.Combine(Globale_Objekte.ParameterPfad, Pfad)
                Else
                    Return Nothing
                End If
            End If
            Dim XML_Dokument As New Xml.XmlDocument
            ' FileShare.ReadWrite lets the file be opened even while another handle has it open
            ' for writing.
            Using Stream As New System.IO.FileStream(Pfad, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                Using Reader As New System.IO.StreamReader(Stream)
                    ' Reads the whole text and parses it with LoadXml, so a malformed file throws
                    ' here and ends up in the Catch.
                    XML_Dokument.LoadXml(Reader.ReadToEnd)
                End Using
            End Using
            Return XML_Dokument
        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler beim Laden der Parameterdatei '" & Dateiname & "'!")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Parses the cached document for Auswahltyp into XML_Objekt entries and stores them in
    ''' XML_Objekt_Listen, replacing any earlier list; the element name searched for differs per
    ''' Typ. Lade_XMLs must have run first, because XML_Liste is indexed by the Typ value.
    ''' </summary>
    Public Shared Function Lade_Auswahltyp(Auswahltyp As Typ) As List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
        Dim Liste As New List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
        Select Case Auswahltyp
            'Abmarkungsarten
            Case Typ.Abmarkungsarten
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Abmarkungsart")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
                'Genauigkeitsstufe
            Case Typ.Genauigkeitsstufe
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Genauigkeitsstufe")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
                'Herkunft
            Case Typ.Herkunft
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Herkunft")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
            Case Typ.Koordinatenstatus
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "EinKoordinatenstatus")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
                'Zuständige Stelle
            Case Typ.ZustaendigeStelle
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "ZustaendigeStelle")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
                '    <ZustaendigeStelle xml:space="preserve">
                '        <Bezeichnung>Klassischer Modus</Bezeichnung>
                '        <ID>0</ID>
                '    </ZustaendigeStelle>
                'UnterstuetzteObjekte
            Case Typ.UnterstuetzeAlkisPunktObjekte, Typ.AlkisObjekte
                ' Both types read elements named "PunktObjekt", each from its own file.
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "PunktObjekt")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
            Case Typ.Symbolcode
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Symbolcode")
                ' Ermittle_XML_Objekte adds one value per Kataster or Topografie child, so the
                ' count is 0 only when neither child is present. Such entries get "1" and "2" and
                ' pass the filter in Zuständige_Stelle_auswerten for either 1 or 2.
                For Each XML_Liste In Liste
                    If XML_Liste.Zuständige_Stellen.Count = 0 Then
                        XML_Liste.Zuständige_Stellen.Add("1")
                        XML_Liste.Zuständige_Stellen.Add("2")
                    End If
                Next
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
            Case Typ.Höhenstatus
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Höhenstatus")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
            Case Typ.Reflektorhöhen_bzw_Antennenhöhen
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Reflektorhoehe")
                ' The first Zuständige_Stellen value becomes a flag: text starting with "Antenne"
                ' becomes "1" and anything else becomes "0". An entry without a value first gets
                ' "0" and stays "0", an empty Kennung becomes "0", and Bezeichnung is cleared for
                ' every entry.
                For Each Reflektorhöhe In Liste
                    Reflektorhöhe.Bezeichnung = String.Empty
                    If Reflektorhöhe.Zuständige_Stellen.Count <= 0 Then
                        Reflektorhöhe.Zuständige_Stellen.Add("0")
                    End If
                    If String.IsNullOrEmpty(Reflektorhöhe.Kennung) Then
                        Reflektorhöhe.Kennung = "0"
                    End If
                    If Reflektorhöhe.Zuständige_Stellen(0).StartsWith("Antenne") Then
                        Reflektorhöhe.Zuständige_Stellen(0) = "1"
                    Else
                        Reflektorhöhe.Zuständige_Stellen(0) = "0"
                    End If
                Next
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
            Case Typ.Prismen
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Prisma")
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
            Case Typ.Exzentren
                Liste = Ermittle_XML_Objekte(Globale_Objekte.Auswahlhilfe.XML_Liste.Item(Auswahltyp), "Exzentrum")
                'Zuständige_Stelle
                '    "seitlich"
                '    "hoehe"
                '    "Lattenexzentrum"
                'bzw.
                '    "0"
                '    "1"
                '    "2"
                For Each Exzentrum In Liste
                    ' Only the first value is mapped: "seitlich" becomes "1", and any other text,
                    ' such as "hoehe" or "Lattenexzentrum", becomes "0". Entries without a value
                    ' stay empty and so pass every filter.
                    If Exzentrum.Zuständige_Stellen.Count > 0 Then
                        If Exzentrum.Zuständige_Stellen(0) = "seitlich" Then
                            Exzentrum.Zuständige_Stellen(0) = "1"
                        Else
                            Exzentrum.Zuständige_Stellen(0) = "0"
                        End If
                    End If

                Next
                Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = Liste
        End Select
        Return Liste
    End Function

    ''' <summary>
    ''' Walks the direct children of the document element and turns each one that has children and
    ''' is named Objektname, compared trimmed and case-insensitively, into an XML_Objekt.
    ''' </summary>
    Private Shared Function Ermittle_XML_Objekte(XML_Dokument As Xml.XmlDocument, Objektname As String) As List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
        ' in xml steht das Root 
        '<root>
        '    <KOS-Objekte xml:space="preserve">                              ' d. h. von dieser Ebene (Knotenkinder) fühen die ersten erreichbare Knoten bis auf ebene XML_Objekt
        '    . . . 
        '  </KOS-Objekte>
        '</root>
        Dim Liste As New List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
        ' A file that failed to load yields an empty list rather than an error.
        If XML_Dokument Is Nothing Then Return Liste
        Objektname = Objektname.ToLower.Trim
        ' The document's own children include the declaration, comments and the root element; only
        ' nodes with children, in practice the root element, are descended into.
        For Each Ebene0 As Xml.XmlNode In XML_Dokument.ChildNodes 'KOS-Objekte (also die xml selber)
            If Ebene0.HasChildNodes Then
                For Each Ebene1 As Xml.XmlNode In Ebene0.ChildNodes ' die einzelen Einträge (eins von mehreren, bei s. oben, xml hat eins max. 3 Einträge))
                    Try
                        If Ebene1.HasChildNodes AndAlso Ebene1.Name.ToLower.Trim = Objektname Then
                            Dim Objekt As New Globale_Objekte.Auswahlhilfe.XML_Objekt
                            For Each Ebene2 As Xml.XmlNode In Ebene1.ChildNodes
                                ' Child names are compared lower-cased but untrimmed. A later
                                ' Bezeichner/Name or Kennung/Wert overwrites an earlier one, while
                                ' every ZustaendigeStelle/ID child is appended.
                                If Ebene2.Name.ToLower = "bezeichner" OrElse Ebene2.Name.ToLower = "name" Then
                                    Objekt.Bezeichnung = Ebene2.InnerText
                                ElseIf Ebene2.Name.ToLower = "kennung" OrElse Ebene2.Name.ToLower = "wert" Then
                                    Objekt.Kennung = Ebene2.InnerText
                                ElseIf Ebene2.Name.ToLower = "zustaendigestelle" OrElse Ebene2.Name.ToLower = "id" Then
                                    Objekt.Zuständige_Stellen.Add(Ebene2.InnerText)
                                End If
                                If Objektname = "symbolcode" Then
                                    'Zuständige Stelle:
                                    'Im Geobasis-DB-Schema (Tabelle SYMBOLCODE) sind 2 Felder für die zuständige Stelle vorgesehen: KA und TOP (entspricht der geschwungenen Klammer und der 2. Spalte auf Seite 67 in symbole.pdf) (schon geregelt)
                                    'Es kann von daher ein Punkt mehreren zuständigen Stellen zugeordnet werden. (schon geregelt)
                                    'Von der HvA erfolgt aber nur eine Zuordnung nach Topografie oder Kataster. (schon geregelt)
                                    'Damit der Symbolcode der richtigen zuständigen Stelle zugeordnet werden kann, muss dieser in einer zuständigen Stelle in GB-Studio hinterlegt sein.
                                    If Ebene2.Name.ToLower = "kataster" Then
                                        ' For example,
                                        ' <Kataster>true</Kataster><Topografie>false</Topografie>
                                        ' gives Zuständige_Stellen ["1","0"], so the entry passes
                                        ' a filter for 1 but not for 2.
                                        If Ebene2.InnerText.ToLower = "true" Then
                                            Objekt.Zuständige_Stellen.Add("1")
                                        Else
                                            Objekt.Zuständige_Stellen.Add("0")
                                        End If
                                    ElseIf Ebene2.Name.ToLower = "topografie" Then
                                        If Ebene2.InnerText.ToLower = "true" Then
                                            Objekt.Zuständige_Stellen.Add("2")
                                        Else
                                            Objekt.Zuständige_Stellen.Add("0")
                                        End If
                                    End If
                                End If
                            Next
                            ' The entry is added only after all its children are read, so an
                            ' exception inside the loop drops the whole entry; the empty Catch
                            ' skips it and carries on with the next one.
                            Liste.Add(Objekt)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Next
        Return Liste
    End Function

    ''' <summary>
    ''' Main entry point. The returned list is the cached instance, so changes made by the caller or
    ''' by Zuständige_Stelle_auswerten show up in later calls until Lade_Auswahltyp parses the file
    ''' again.
    ''' </summary>
    Public Shared Function XML_Liste_zu_Typ(Auswahltyp As Typ) As List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
        Lade_XMLs()
        If Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) IsNot Nothing Then
            Return Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp)
        Else
            Return Lade_Auswahltyp(Auswahltyp)
        End If
    End Function

    ''' <summary>
    ''' Filters the list in place to the given Zuständige_Stelle and caches it for Auswahltyp, while
    ''' -1 keeps all entries. The value is stored in XML_letzte_zuständige_Stelle first, even when
    ''' it is -1.
    ''' </summary>
    Public Shared Sub Zuständige_Stelle_auswerten(ByRef XML_Objekte As List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt), Auswahltyp As Typ, Zuständige_Stelle As Integer)
        Globale_Objekte.Auswahlhilfe.XML_letzte_zuständige_Stelle(Auswahltyp) = Zuständige_Stelle
        '0
        '1
        '2 ' topographisch
        ' wenn kataster oder topgrafisch dann in Liste aufnehmen (da ist aber jeweils -1
        If Zuständige_Stelle = -1 Then
            'Alles zulässig
        Else
            Dim Kopie_der_XML_Objekte As New List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt)
            ' The copy is needed because the passed list is cleared and refilled. If that list is
            ' the cached instance, the dropped entries are gone from the cache as well.
            Kopie_der_XML_Objekte.AddRange(XML_Objekte)
            XML_Objekte.Clear()
            XML_Objekte.TrimExcess()
            For Each Kopie_der_XML_Objekt In Kopie_der_XML_Objekte
                ' Entries without any Zuständige_Stellen value are always kept.
                If Kopie_der_XML_Objekt.Zuständige_Stellen.Count = 0 Then
                    XML_Objekte.Add(Kopie_der_XML_Objekt)
                Else
                    For Each Zuständige_Stellen In Kopie_der_XML_Objekt.Zuständige_Stellen
                        ' Each value is trimmed and compared as a number, and Exit For keeps an
                        ' entry from being added twice. For example, a filter of 2 keeps ["0","2"]
                        ' and drops ["1","0"].
                        If IsNumeric(Zuständige_Stellen) AndAlso CDbl(Zuständige_Stellen.Trim) = Zuständige_Stelle Then
                            XML_Objekte.Add(Kopie_der_XML_Objekt)
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
        ' Stores the list, filtered or not, as the cache entry for Auswahltyp.
        Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(Auswahltyp) = XML_Objekte

    End Sub
End Class
