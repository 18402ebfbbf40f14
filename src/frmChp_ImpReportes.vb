' Muestra el reporte que pide modRep con los renglones que el usuario vio (modDataView) y los
' valores que la forma que llama dejó en los globales.
Public Class frmChp_ImpReportes

    Private Sub frmChp_ImpReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
        ' ToTable lleva el filtro y el orden del grid.
        Dim datRep As DataTable = modDataView.ToTable()
        Select Case modRep
            Case 6 'Cheque póliza
                If modForCheque = "002" Then
                    rpt = New Cheque002
                Else
                    rpt = New cyrPoliza
                End If
                rpt.SetParameterValue("Importe", modImporte)
                rpt.SetParameterValue("ImporteTexto", modImporteTexto)
                rpt.SetParameterValue("Leyenda", modLeyendaImp)
                rpt.SetParameterValue("PagueseA", modPagueseA)
                rpt.SetParameterValue("ConceptoPoliza", modConceptoPoliza)
                rpt.SetParameterValue("Folio", modFolio)
            Case 4, 13 'Cheques; 13 sin concepto
                If modRep = 13 Then datRep.Columns.Remove("aCon")
                rpt = New cyrCheques
            Case 14, 15 'Auditorías a Cxp y a contabilidad
                If modRep = 14 Then
                    rpt = New cyrAudCxp
                Else
                    rpt = New cyrAudCnt
                End If
                rpt.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                rpt.SetParameterValue("MesOpeNum", modMesOpe)
                rpt.SetParameterValue("MesOpeNom", modNomMes)
                rpt.SetParameterValue("Aud", modAudCxp)
        End Select
        If modRep <> 6 Then
            rpt.SetParameterValue("Titulo", modTit)
            rpt.SetParameterValue("Fecha1", modFec1)
            rpt.SetParameterValue("Fecha2", modFec2)
            rpt.SetParameterValue("Banco", modBan)
        End If
        rpt.SetDataSource(datRep)
        crvReporte.ReportSource = rpt
    End Sub

End Class
