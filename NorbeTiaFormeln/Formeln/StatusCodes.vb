' Result codes for formula calculations; each long name is an alias sharing the Byte value of its
' short counterpart.
Namespace Formeln

Public Enum StatusCodes As Byte
        Ok = 0
        Linksläufig
        RadiusNichtOk
        ReduktionNichtMöglich
        gespeichert = Ok
        Fehler_falsche_Drehrichtung = Linksläufig
        Fehler_Radius_nicht_ok = RadiusNichtOk
        Fehler_Berechnung_nicht_möglich_Reduktion = ReduktionNichtMöglich
    End Enum
End Namespace
