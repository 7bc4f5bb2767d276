''' <summary>A line (news, step or quote) of a procedure.</summary>
Public Class tramite_linea
    Inherits EntidadBase

    Public Property id As Integer
    Public Property tramite_id As Integer
    Public Property usuario_id As Integer
    Public Property presupuesto_id As Integer
    Public Property observacion As String = ""
    Public Property fechahora As DateTime

    Private _Tramite As tramite
    Public Property Tramite As tramite
        Get
            ' Unlike the other caches, this one also reloads when the cached procedure's id
            ' differs from tramite_id, so moving the line to another procedure is seen on the next
            ' read.
            If _Tramite Is Nothing OrElse _Tramite.id <> tramite_id Then _Tramite = PorId(Of tramite)(tramite_id)
            Return _Tramite
        End Get
        Set(value As tramite)
            _Tramite = value
        End Set
    End Property

    Private _Presupuesto As presupuesto
    ''' <summary>The quote of the line (an empty one when it has none); assigning Nothing reloads it from presupuesto_id on the next read.</summary>
    Public Property Presupuesto As presupuesto
        Get
            ' Only a Nothing cache triggers a reload; changing presupuesto_id alone keeps the old
            ' quote.
            If _Presupuesto Is Nothing Then _Presupuesto = PorId(Of presupuesto)(presupuesto_id)
            Return _Presupuesto
        End Get
        Set(value As presupuesto)
            _Presupuesto = value
        End Set
    End Property

    ''' <summary>The numbers of the invoices made from the line's quote.</summary>
    Public ReadOnly Property v_FacturasNro As String
        Get
            ' Without a quote no query is run, and the empty result makes vTieneFacturaAsociada
            ' false.
            If presupuesto_id = 0 Then Return ""
            Dim s = ClsVariablesSesion.Instancia
            ' Invoices are reached through their lines' presupuesto_linea_id back to this quote.
            ' DISTINCT lists an invoice once even when several of its lines come from the same
            ' quote.
            Dim dt = LlenarTabla("SELECT DISTINCT f.nro_factura FROM factura f JOIN factura_linea fl ON fl.factura_id = f.id JOIN presupuesto_linea pl ON pl.id = fl.presupuesto_linea_id WHERE pl.presupuesto_id = @p0",
                                 s.getConn, s.getTrn, presupuesto_id)
            Return String.Join(", ", dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        End Get
    End Property

    Public ReadOnly Property vTieneFacturaAsociada As Boolean
        Get
            ' The invoice query runs again on every read of this flag.
            Return v_FacturasNro.Length > 0
        End Get
    End Property

    Public ReadOnly Property v_OrdenesTrabajoNro As String
        Get
            ' The presupuesto_id = 0 guard here and in the next three properties returns "" or 0
            ' without loading an empty quote.
            Return If(presupuesto_id = 0, "", Presupuesto.vOrdenesTrabajoNro)
        End Get
    End Property

    Public ReadOnly Property v_ClientePresupuesto As String
        Get
            Return If(presupuesto_id = 0, "", Presupuesto.vCliente)
        End Get
    End Property

    Public ReadOnly Property v_Presupuesto As String
        Get
            Return If(presupuesto_id = 0, "", Presupuesto.nro_presupuesto)
        End Get
    End Property

    Public ReadOnly Property v_PresupuestoPrecioTotal As Decimal
        Get
            Return If(presupuesto_id = 0, 0D, Presupuesto.vPrecioTotal)
        End Get
    End Property

    Public ReadOnly Property v_PresupuestoConfirmado As Boolean
        Get
            ' AndAlso keeps lines without a quote from loading one to check confirmation.
            Return presupuesto_id > 0 AndAlso Presupuesto.v_TramiteClienteConfirmado
        End Get
    End Property

    Public ReadOnly Property v_Usuario As String
        Get
            Return PorId(Of usuario)(usuario_id).ApeyNom
        End Get
    End Property

    ''' <summary>A new line takes the current date and time.</summary>
    Public Overrides Function Insert(conn As MySql.Data.MySqlClient.MySqlConnection, trn As MySql.Data.MySqlClient.MySqlTransaction) As Integer
        ' Only an unset fechahora (Date.MinValue) is filled, so a time chosen before saving is
        ' kept.
        If fechahora = Date.MinValue Then fechahora = ClsMain.FechaHora
        Return MyBase.Insert(conn, trn)
    End Function

End Class
