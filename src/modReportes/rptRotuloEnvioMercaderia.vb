Imports modEntities

''' <summary>The shipping label of a procedure's goods: from the session's branch to the beneficiary, with the procedure number and a remark (e.g. "Retira Sucursal").</summary>
Public Class rptRotuloEnvioMercaderia
    Inherits Telerik.Reporting.Report

    Public Sub CargarDatos(t As tramite, texto As String)
        Dim s = ClsVariablesSesion.Instancia
        Dim tr = If(t.id > 0, PorIdTramite(t.id), t)
        Dim dest = tr.ClienteBeneficiario
        Dim tabla As New DataTable("Rotulo")
        For Each c In {"Remitente", "Direccion Remitente", "Localidad Remitente", "Destinatario", "Documento", "Direccion Destinatario", "Telefono", "Tramite", "Cliente", "Observacion"}
            tabla.Columns.Add(c, GetType(String))
        Next
        tabla.Rows.Add(s.Empresa.razonsocial & " - " & s.Sucursal.nombre, s.Sucursal.direccion, s.Sucursal.Localidad.nombre,
                       dest.ApeyNom, dest.nro_documento, dest.Entidad.direccion, dest.Entidad.telefono, tr.numero, tr.Cliente.ApeyNom, texto)
        DataSource = tabla
    End Sub

    Private Shared Function PorIdTramite(id As Integer) As tramite
        Dim t As New tramite
        t.FillBytramite(id, ClsVariablesSesion.Instancia.getConn)
        Return t
    End Function

End Class
