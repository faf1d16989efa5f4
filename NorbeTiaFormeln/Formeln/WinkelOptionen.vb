Namespace Formeln
   ''' <summary>
   ''' Stored as Byte, so Standard is the default value 0.
   ''' </summary>
   Public Enum WinkelOptionen As Byte
    ''' <summary> Kein Vorzeichen bei Hin- und Rückmessung </summary>
    Standard
    ''' <summary> Rechtsläufiger Horizontalkreis </summary>
    Rechts
    ''' <summary> Linksläufiger Horizontalkreis </summary>
    Links
    Rechtsbogen = Rechts
    Linksbogen = Links
End Enum
End Namespace
