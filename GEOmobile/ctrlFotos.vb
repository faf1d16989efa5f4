' Lists photo files of the current project folder in a one-column grid, previews the selected
' photo, and lets the user delete photos or take new ones through the AuftragsFotoAufnehmen
' helper. Init must run first: it sets the caption, stores the PNR and photo folder, fills the
' grid with the names whose files exist, and may start a capture. A capture raises FotoGeschossen
' with a temporary path. The handler runs on the UI thread and copies that file under a unique
' generated name, may recompress it, appends it to the grid and calls Stoppen.
' Foto_Dateinamen_nach_Dialog reads the grid back as the resulting name list.
Imports NorbeTia.Basis
Imports WinRT_Extensions

Public Class ctrlFotos
#Region "Deklarationen"
    ''' <summary>
    ''' Set to True only by the OK button; hosts read or reset it through ist_Abgebrochen.
    ''' </summary>
    Private _ist_abgebrochen As Boolean
    Private _PNR As String = String.Empty
    ''' <summary>
    ''' Filled by Init and used only for the preview; photos are copied into and deleted from
    ''' Fotopfad_zum_aktuellen_Projekt, which is read again at that moment.
    ''' </summary>
    Private _Fotopfad As String = String.Empty
    Private WithEvents Auftragsfoto As New AuftragsFotoAufnehmen
    ''' <summary>
    ''' True from a click on cmdFotoHinzu until Stoppen; while False, the FotoGeschossen handler
    ''' ignores incoming photos.
    ''' </summary>
    Private _FotoEmpfang As Boolean = False
#End Region

#Region "New"
    Public Sub New()

        MyBase.New()

        InitializeComponent()
        Funktionen.Skalieren(Me, 0, 0) 'ACHTUNG!!! Geht paramterlos nur, wenn die Controls auf 96 DPI gestellt sind


        ' Zoom fits the whole photo into the box and keeps its aspect ratio.
        picFoto.SizeMode = PictureBoxSizeMode.Zoom
        'hier nicht vorab löschen. Designer verweigert sonst sein Zugriff, wenn Me.Grid_Fotos.Rows.Clear() auskommentiert, anonsten grundsätzlich vorhanden
        Grid_Fotos.Rows.Clear()
    End Sub
#End Region

#Region "Properties"
    Public Property ist_Abgebrochen As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(value As Boolean)
            _ist_abgebrochen = value
        End Set
    End Property

    ''' <summary>
    ''' Bare file names in grid order, so photos added in the dialog are included and deleted ones
    ''' are gone.
    ''' </summary>
    Public ReadOnly Property Foto_Dateinamen_nach_Dialog As List(Of String)
        Get
            Dim fotos As New List(Of String)
            For i As Integer = 0 To Grid_Fotos.Rows.Count - 1
                fotos.Add(CStr(Grid_Fotos.Rows(i)(0)))
            Next
            Return fotos
        End Get
    End Property
#End Region

#Region "Eigene Routinen"
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        _ist_abgebrochen = True
    End Sub

    Private Function Foto_selektiert() As Boolean
        ' True only for a real data row, so a header row or a negative index neither enables
        ' deleting nor shows a preview.
        Return Grid_Fotos.SelectedCell IsNot Nothing AndAlso Grid_Fotos.SelectedCell.Row IsNot Nothing AndAlso Not Grid_Fotos.SelectedCell.Row.IsHeader AndAlso Grid_Fotos.SelectedCell.RowIndex >= 0
    End Function


    ''' <summary>
    ''' Also called directly with Nothing arguments after the last row is deleted, so that the
    ''' button state and the preview are reset.
    ''' </summary>
    Private Sub Grid_Fotos_SelectionChanged(sender As Object, e As EventArgs) Handles Grid_Fotos.SelectionChanged
        cmdFotoLöschen.Enabled = Foto_selektiert()
        If Foto_selektiert() Then
            Dim pic As String = System.IO.Path.Combine(_Fotopfad, CStr(Me.Grid_Fotos.SelectedCell.Row(0)))
            If IO.File.Exists(pic) Then
                picFoto.ImageLocation = pic
            Else
                picFoto.Image = Nothing
            End If
        Else
            picFoto.Image = Nothing

        End If
        picFoto.Invalidate()
    End Sub


    ''' <summary>
    ''' Caption cases: with a PNR and nur_Anzeige the add and delete buttons are hidden; with PNR
    ''' "17" and no nur_Anzeige it reads "Fotos zur Messung (PNR 17)"; without a PNR, nur_Anzeige
    ''' has no effect and the project name is shown.
    ''' </summary>
    Public Sub Init(ByVal Foto_Dateinamen As List(Of String), PNR As String, Optional nur_Anzeige As Boolean = False, Optional Kamera_App_direkt_starten As Boolean = False)

        If Not PNR Is Nothing AndAlso PNR <> String.Empty Then
            If nur_Anzeige Then
                Label1.Text = "Fotos zu PNR " & PNR
                cmdFotoHinzu.Visible = False
                cmdFotoLöschen.Visible = False
            Else
                Label1.Text = "Fotos zur Messung"
                Label1.Text &= " (PNR " & PNR & ")"
            End If
        Else
            Label1.Text = "Fotos zu Projekt '" & Globale_Objekte.Projektname & "'"
        End If

        _PNR = PNR
        _Fotopfad = Funktionen.Fotopfad_zum_aktuellen_Projekt


        ' Names whose file is missing from the folder are dropped without notice, so the list read
        ' back later can be shorter than the one passed in.
        For Each Foto_Dateiname As String In Foto_Dateinamen
            If IO.File.Exists(IO.Path.Combine(_Fotopfad, Foto_Dateiname)) Then
                Dim Zeile As New Renvaren.Controls.SmartGrid.Row(1)
                Zeile.Item(0) = Foto_Dateiname
                Zeile.Height = Grid_Fotos.RowHeight
                Grid_Fotos.Rows.Add(Zeile)
            End If
        Next


        ' Activating the last row selects it and so triggers the preview; an empty list forces the
        ' camera to start even when Kamera_App_direkt_starten is False.
        If Grid_Fotos.Rows.Count > 0 Then
            Grid_Fotos.ActivateCell(Grid_Fotos.Rows.Count - 1, 0)
        Else
            Kamera_App_direkt_starten = True
        End If
        If Kamera_App_direkt_starten Then
            cmdFotoHinzu_Click(cmdFotoHinzu, New System.EventArgs)
        End If
    End Sub


#Region "Löschen & Neu"
    Private Sub cmdFotoLöschen_Click(sender As Object, e As EventArgs) Handles cmdFotoLöschen.Click
        If Not Grid_Fotos.SelectedCell Is Nothing Then
            Dim Foto_Dateiname = CStr(Grid_Fotos.SelectedCell.Row(0))
            If Foto_Dateiname Is Nothing Then Exit Sub

            ' The grid row and the file are removed only when the user confirms with OK.
            If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Foto '" & Foto_Dateiname & "' löschen?", Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxDefaultButton.Button1, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then Exit Sub

            'löschen aus Grid
            Grid_Fotos.Rows.Remove(Me.Grid_Fotos.SelectedCell.Row)
            ' The grid row goes first and the file on disk last, so the selection and preview are
            ' settled before the file disappears.
            If Grid_Fotos.Rows.Count > 0 Then
                Grid_Fotos.Focus()
                Grid_Fotos.ActivateCell(Grid_Fotos.Rows.Count - 1, 0)
            Else
                Grid_Fotos_SelectionChanged(Nothing, Nothing)
                cmdFotoHinzu.Focus()
            End If

            'löschen im Dateisystem
            IO.File.Delete(IO.Path.Combine(Funktionen.Fotopfad_zum_aktuellen_Projekt, Foto_Dateiname))
        End If
    End Sub


    Private Sub cmdFotoHinzu_Click(sender As Object, e As EventArgs) Handles cmdFotoHinzu.Click
        _FotoEmpfang = True
        ' Only this click sets _FotoEmpfang, so photos the helper reports without a click from
        ' here are not taken over.
        Auftragsfoto.FotoAufnehmen()
    End Sub

    Private Sub Auftragsfoto_FotoGeschossen(Pfad As String) Handles Auftragsfoto.FotoGeschossen
        ' The event can arrive on another thread; Invoke re-enters this method synchronously on
        ' the UI thread with the same path.
        If Me.InvokeRequired Then
            Dim d As New Auftragsfoto_FotoGeschossen_Dele(AddressOf Auftragsfoto_FotoGeschossen)
            Me.Invoke(d, New Object() {Pfad})
        Else
            If _FotoEmpfang Then
                Try
                    Threading.Thread.Sleep(500)

                    Dim Fotopfad = Funktionen.Fotopfad_zum_aktuellen_Projekt
                    Dim Foto_Dateiname As String = String.Empty
                    Dim Foto_ist_Projektfoto = False
                    ' The name is built as "P-" for project photos without a PNR or "M-"
                    ' otherwise, then the project name, "_yyyyMMdd_HHmmss" and ".jpg".
                    If _PNR Is Nothing OrElse _PNR = String.Empty Then
                        Foto_Dateiname &= "P-"
                        Foto_ist_Projektfoto = True
                    Else
                        Foto_Dateiname &= "M-"
                    End If
                    Foto_Dateiname &= Globale_Objekte.Projektname & "_"
                    Foto_Dateiname &= Now.ToString("yyyyMMdd") & "_"
                    Foto_Dateiname &= Now.ToString("HHmmss")

                    Fotopfad = IO.Path.Combine(Fotopfad, Foto_Dateiname & ".jpg")
                    Dim i As Integer = 1
                    ' On a clash the suffix starts at _2, then _3 and so on; _1 is never produced.
                    While IO.File.Exists(Fotopfad)
                        i += 1
                        Fotopfad = IO.Path.Combine(Funktionen.Fotopfad_zum_aktuellen_Projekt, Foto_Dateiname & "_" & i & ".jpg")
                    End While

                    ' Waits until the temporary file is no longer in use; Copy does not overwrite,
                    ' and any failure goes to the error dialog below.
                    NorbeTia.Basis.Funktionen.FileInUse_WaitForUnlock(Pfad, 2500, 250)
                    IO.File.Copy(Pfad, Fotopfad)
                    Try
                        IO.File.Delete(Pfad)
                    Catch ex As Exception
                        'Eher egal, da es ein Temporäre Datei aus dem Temporären Verzeichnis ist
                    End Try


                    '------------------- Foto ggf. komprimieren
                    Dim qualitätlevel As Integer
                    ' The level comes from the INI file, separately for project and measurement
                    ' photos; a non-numeric value makes CInt throw after the copy has already been
                    ' made.
                    If Foto_ist_Projektfoto Then
                        qualitätlevel = CInt(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Fotos_Qualität_Projekt))
                    Else
                        qualitätlevel = CInt(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Fotos_Qualität_Messung))
                    End If

                    ' At level 100 the copied photo stays as it is.
                    If qualitätlevel <> 100 Then
                        Dim FotoAlt As String = IO.Path.GetTempFileName
                        Funktionen.Image_VaryQualityLevel(Fotopfad, FotoAlt, CByte(qualitätlevel), System.Drawing.Imaging.ImageFormat.Jpeg)
                        If IO.File.Exists(FotoAlt) Then
                            With My.Computer.FileSystem.GetFileInfo(FotoAlt)
                                ' The recompressed file replaces the copy only if it is non-empty
                                ' and strictly smaller, so recompression never makes a photo
                                ' larger; otherwise the copy stays unchanged.
                                If .Length > 0 AndAlso .Length < My.Computer.FileSystem.GetFileInfo(Fotopfad).Length Then
                                    Try
                                        IO.File.Copy(FotoAlt, Fotopfad, True)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End With
                            Try
                                IO.File.Delete(FotoAlt)
                            Catch ex As Exception
                            End Try
                        End If
                    End If



                    'Dialog anzeigen
                    Dim row As New Renvaren.Controls.SmartGrid.Row(1)
                    ' Only the file name is stored, as Init does, so the preview and the deletion
                    ' combine it with the folder again.
                    row.Item(0) = IO.Path.GetFileName(Fotopfad)
                    row.Height = Grid_Fotos.RowHeight
                    Grid_Fotos.Rows.Add(row)
                    Grid_Fotos.ActivateCell(Grid_Fotos.Rows.Count - 1, 0)
                Catch ex As Exception
                    Funktionen.Fehlerdialog(ex, "Fehler beim Umkopieren bzw. bei der Fotoanzeige!")
                End Try
                ' Runs after success and after an error, so each click yields at most one photo
                ' and the capture is ended.
                Stoppen()
            End If
        End If
    End Sub

    Private Delegate Sub Auftragsfoto_FotoGeschossen_Dele(Pfad As String)

    ''' <summary>
    ''' Public so the host can also end a pending capture; clearing _FotoEmpfang first makes a late
    ''' event be ignored.
    ''' </summary>
    Public Sub Stoppen()
        _FotoEmpfang = False
        Auftragsfoto.AufnahmeAbbrechen()
    End Sub
#End Region
#End Region


End Class
