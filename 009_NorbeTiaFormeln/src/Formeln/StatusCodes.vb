Namespace Formeln

''' <summary>
''' Inside KreisGeradenschnitt this enum is hidden by that class's nested StatusCodes.
''' </summary>
Public Enum StatusCodes As Byte
        Ok = 0
        Linksläufig
        RadiusNichtOk
        ReduktionNichtMöglich
    End Enum
End Namespace
