Partial Public Class Beide_Listen_global

End Class
