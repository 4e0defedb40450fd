Partial Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

End Class
