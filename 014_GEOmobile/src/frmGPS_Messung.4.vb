Imports NorbeTia
Imports Renvaren.Controls.DetailView
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.Data.SqlClient
Imports Renvaren.Controls.CommonControls
Imports MideVo_Controls

Imports WinRT_Extensions

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form


End Class
