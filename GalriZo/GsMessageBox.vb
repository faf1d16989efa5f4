Namespace GSMessagebox

    ''' <summary>
    ''' The program's message box: shows the text over the given owner window (or the active window)
    ''' and returns the button the user chose. The callers write GsMessageBox.Show, which names the
    ''' namespace GSMessagebox (names ignore case), so Show is a member of this module.
    ''' </summary>
    Public Module GsMessageBox

        Public Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                             Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1,
                             Optional ByVal owner As IWin32Window = Nothing) As DialogResult
            If owner Is Nothing Then owner = Form.ActiveForm
            If owner Is Nothing Then
                Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
            End If
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function

    End Module

End Namespace
