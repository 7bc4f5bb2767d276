Imports MySql.Data.MySqlClient

''' <summary>A procedure (an insurance claim, numero = claim number) of a client (the insurer) for a beneficiary (the insured), made of lines that may carry quotes.</summary>
Public Class tramite
    Inherits EntidadBase

    Public Property id As Integer
    Public Property numero As String = ""
    Public Property fechahora As DateTime
    Public Property cliente_id As Integer
    Public Property cliente_beneficiario_id As Integer
    Public Property tipo_tramite As String = ""
    Public Property observaciones As String = ""
    ''' <summary>SIN FACTURAR, FACTURADO or CANCELADO.</summary>
    Public Property estado As String = "SIN FACTURAR"
    ''' <summary>The day it was annulled; 1900-01-01 while it is not.</summary>
    Public Property anulado As Date = New Date(1900, 1, 1)
    Public Property usuario_id As Integer
    Public Property sucursal_id As Integer

    Private _Cliente As cliente
    ''' <summary>The client; assigning Nothing reloads it from cliente_id on the next read.</summary>
    Public Property Cliente As cliente
        Get
            ' Loaded only while the cache is Nothing. Changing cliente_id alone keeps the old
            ' client until FillBytramite runs or Nothing is assigned.
            If _Cliente Is Nothing Then _Cliente = PorId(Of cliente)(cliente_id)
            Return _Cliente
        End Get
        Set(value As cliente)
            _Cliente = value
        End Set
    End Property

    Private _ClienteBeneficiario As cliente
    Public Property ClienteBeneficiario As cliente
        Get
            If _ClienteBeneficiario Is Nothing Then _ClienteBeneficiario = PorId(Of cliente)(cliente_beneficiario_id)
            Return _ClienteBeneficiario
        End Get
        Set(value As cliente)
            _ClienteBeneficiario = value
        End Set
    End Property

    Private _lstTramiteLinea As List(Of tramite_linea)
    Public Property lstTramiteLinea As List(Of tramite_linea)
        Get
            ' With id 0 (not yet saved) no query runs and an empty list is cached. Each loaded
            ' line gets Tramite = Me, so reading line.Tramite reuses this object instead of
            ' fetching the procedure again.
            If _lstTramiteLinea Is Nothing Then
                Dim s = ClsVariablesSesion.Instancia
                _lstTramiteLinea = If(id > 0, FillList(Of tramite_linea)("SELECT * FROM tramite_linea WHERE tramite_id = @p0 ORDER BY fechahora, id", s.getConn, s.getTrn, id), New List(Of tramite_linea))
                For Each l In _lstTramiteLinea : l.Tramite = Me : Next
            End If
            Return _lstTramiteLinea
        End Get
        Set(value As List(Of tramite_linea))
            _lstTramiteLinea = value
        End Set
    End Property

    Public ReadOnly Property v_anulado As Boolean
        Get
            Return anulado > New Date(1900, 1, 1)
        End Get
    End Property

    Public ReadOnly Property TienePresupuestoCliente As Boolean
        Get
            ' Checking presupuesto_id > 0 first keeps lines without a quote from loading an empty
            ' presupuesto.
            Return lstTramiteLinea.Exists(Function(x) x.presupuesto_id > 0 AndAlso x.Presupuesto.entidad_id = cliente_id)
        End Get
    End Property

    Public ReadOnly Property TienePresupuestoBeneficiario As Boolean
        Get
            Return lstTramiteLinea.Exists(Function(x) x.presupuesto_id > 0 AndAlso x.Presupuesto.entidad_id = cliente_beneficiario_id)
        End Get
    End Property

    ''' <summary>The client already has another procedure with this number.</summary>
    Public ReadOnly Property NroRepetido As Boolean
        Get
            Dim s = ClsVariablesSesion.Instancia
            ' id <> @p2 leaves this procedure out of the count. For a new one (id 0), every
            ' procedure of the client with this numero counts. The query runs on every read.
            Return CInt(Escalar("SELECT COUNT(*) FROM tramite WHERE cliente_id = @p0 AND numero = @p1 AND id <> @p2", s.getConn, s.getTrn, cliente_id, numero, id)) > 0
        End Get
    End Property

    Public ReadOnly Property v_ClienteAyN As String
        Get
            Return Cliente.ApeyNom
        End Get
    End Property

    Public ReadOnly Property v_BeneficiarioAyN As String
        Get
            Return ClienteBeneficiario.ApeyNom
        End Get
    End Property

    ''' <summary>The total of the client's quotes of the procedure.</summary>
    Public ReadOnly Property v_TotalPresupuestado As Decimal
        Get
            ' Only quotes whose entity is the client are summed; the beneficiary's quotes are left
            ' out, as in TienePresupuestoCliente.
            Return lstTramiteLinea.Where(Function(x) x.presupuesto_id > 0 AndAlso x.Presupuesto.entidad_id = cliente_id).Sum(Function(x) x.Presupuesto.vPrecioTotal)
        End Get
    End Property

    Public ReadOnly Property v_Usuario As String
        Get
            ' Both lookups go through PorId on every read, and the result is not cached here.
            Return PorId(Of usuario)(usuario_id).ApeyNom
        End Get
    End Property

    Public ReadOnly Property v_Sucursal As String
        Get
            Return PorId(Of sucursal)(sucursal_id).nombre
        End Get
    End Property

    Public Sub FillBytramite(tramiteId As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing)
        ' The session transaction is used when trn is Nothing. The caches are then cleared so that
        ' Cliente, ClienteBeneficiario and the lines are reloaded to match the freshly read ids
        ' instead of the old record's.
        Llenar("SELECT * FROM tramite WHERE id = @p0", conn, If(trn, ClsVariablesSesion.Instancia.getTrn), tramiteId)
        _Cliente = Nothing : _ClienteBeneficiario = Nothing : _lstTramiteLinea = Nothing
    End Sub

    ''' <summary>Reads the procedure again from the database.</summary>
    Public Sub Refresh()
        ' Reads by the current id, so the procedure must already be saved.
        FillBytramite(id, ClsVariablesSesion.Instancia.getConn)
    End Sub

    ''' <summary>The procedures dated between the days (both included) of the client (0: all; as beneficiary when esBeneficiario) and branch (0: all), annulled ones only when asked, in the states given (none: all).</summary>
    Public Shared Function FillListByFiltros(desde As Date, hasta As Date, clienteId As Integer, esBeneficiario As Boolean, sucursalId As Integer, anulados As Boolean, estados As List(Of String)) As List(Of tramite)
        Dim s = ClsVariablesSesion.Instancia
        ' Parameters are numbered by their position in prm: @p0 is the start of desde, and @p1 is
        ' the start of the day after hasta. With "< @p1" the whole last day is included; for
        ' example, desde the 3rd and hasta the 5th give fechahora >= 3rd 00:00 and < 6th 00:00.
        Dim prm As New List(Of Object) From {desde.Date, hasta.Date.AddDays(1)}
        Dim sql = "SELECT * FROM tramite WHERE fechahora >= @p0 AND fechahora < @p1"
        If clienteId > 0 Then
            ' The placeholder takes prm.Count before the value is added, so numbers stay in step
            ' with the list. With a client, a branch and two states, the client is @p2, the branch
            ' @p3, and the states @p4 and @p5.
            sql &= If(esBeneficiario, " AND cliente_beneficiario_id = @p", " AND cliente_id = @p") & prm.Count
            prm.Add(clienteId)
        End If
        ' In a single-line If, both statements after Then run only when sucursalId > 0.
        If sucursalId > 0 Then sql &= " AND sucursal_id = @p" & prm.Count : prm.Add(sucursalId)
        ' This is the exact complement of v_anulado, which needs a date strictly after 1900-01-01.
        If Not anulados Then sql &= " AND anulado <= '1900-01-01'"
        If estados IsNot Nothing AndAlso estados.Count > 0 Then
            ' i is each state's index, so the placeholders continue from the current count. For
            ' two states with prm.Count = 3, the clause is IN (@p3,@p4).
            sql &= " AND estado IN (" & String.Join(",", estados.Select(Function(x, i) "@p" & (prm.Count + i))) & ")"
            prm.AddRange(estados)
        End If
        Return FillList(Of tramite)(sql & " ORDER BY fechahora DESC, id DESC", s.getConn, s.getTrn, prm.ToArray)
    End Function

    ''' <summary>Loads the lines of all the procedures at once.</summary>
    Public Shared Sub CargarRelaciones(lst As List(Of tramite))
        Dim s = ClsVariablesSesion.Instancia
        ' All lines come from one query and are split in memory. A procedure with no lines gets an
        ' empty list assigned, so its own getter will not query later.
        Dim lineas = FillListIn(Of tramite_linea)("tramite_id", lst.Select(Function(x) x.id), s.getConn, s.getTrn, " ORDER BY fechahora, id")
        For Each t In lst
            t.lstTramiteLinea = lineas.FindAll(Function(x) x.tramite_id = t.id)
            For Each l In t.lstTramiteLinea : l.Tramite = t : Next
        Next
    End Sub

End Class
