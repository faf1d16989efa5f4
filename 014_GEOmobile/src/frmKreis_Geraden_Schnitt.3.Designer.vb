Partial Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form

End Class
