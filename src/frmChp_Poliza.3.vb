Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#Region " Variables Generales "
#End Region

#End Region

End Class
