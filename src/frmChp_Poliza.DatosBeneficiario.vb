Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#Region " Variables Generales "
    ''' <summary>
    ''' strZonPrv is the zone key Leer_Zon looks up in OpeZon before loading strPivaPrv.
    ''' </summary>
    Private mRfcBenef, mNomBenef, mBanOri, mCtaBanOri, mMetPag, strZonPrv As String
    Private mTc As Decimal
#End Region

#End Region

End Class
