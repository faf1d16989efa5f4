''' <summary>
''' Holds program-wide shared objects and folder paths that are resolved lazily. Each path is
''' computed on first access and then reused from its cache field.
''' </summary>
Public Class Globale_Objekte

    Public Shared GNSS_Antenne As GNSS_Antenne_Basis = Nothing
    Public Shared GNSS_Internetprofil As Internetprofil = Nothing
    Public Shared GNSS_RTK_Profil As RTK_Profil = Nothing

    Public Shared Antennendummy_Datei As String = String.Empty


    Private Shared _ProgrammPfad_CACHE As String
    ''' <summary>
    ''' Cached from Application.StartupPath on first access.
    ''' </summary>
    Public Shared ReadOnly Property ProgrammPfad As String
        Get
            If _ProgrammPfad_CACHE Is Nothing Then
                _ProgrammPfad_CACHE = Application.StartupPath
            End If
            Return _ProgrammPfad_CACHE
        End Get
    End Property

    Private Shared _ParameterPfad_CACHE As String
    ''' <summary>
    ''' Prefers a Parameter folder inside the program folder, then one in its parent folder, and
    ''' otherwise creates it inside the program folder; the cached result ends with a separator.
    ''' </summary>
    Public Shared ReadOnly Property ParameterPfad As String
        Get
            If _ParameterPfad_CACHE IsNot Nothing Then Return _ParameterPfad_CACHE
            Dim Tmp As String

            Tmp = IO.Path.Combine(ProgrammPfad, "Parameter\")
            If Not IO.Directory.Exists(Tmp) Then
                Dim Tmp2 As String = IO.Path.Combine(IO.Directory.GetParent(ProgrammPfad).FullName, "Parameter\")
                If IO.Directory.Exists(Tmp2) Then
                    Tmp = Tmp2
                Else
                    IO.Directory.CreateDirectory(Tmp)
                End If
            End If
            _ParameterPfad_CACHE = Tmp
            Return Tmp
        End Get
    End Property


End Class
