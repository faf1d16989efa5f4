''' <summary>
''' Three correction choices, Keine, GK_UTM and UTM_GK, valued 0, 1 and 2.
''' </summary>
Public Enum AbbildungskorrekturWerte
    Keine
    GK_UTM
    UTM_GK
End Enum
