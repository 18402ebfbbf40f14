Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Imports System
Imports ControlTextBoxEntero
Imports ControlTextBoxDecimal
Imports ControlTextBoxString
Imports ControlTextBoxStringNup


Partial Public Class frmChp_AltDep
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles
#End Region

End Class
