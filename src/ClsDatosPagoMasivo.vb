' Describes, for each payment method, the extra data a bulk payment run must ask for, and then
' writes that data into each receipt's payment. ParaFormaPago reads the method's tipo and builds
' an ordered list of Campo definitions. Each field is flagged as entered once for the whole batch
' or once per receipt. The caller collects values keyed by each Campo's Clave into two
' dictionaries, one for batch-wide fields and one for per-receipt fields, and passes them to
' CompletarPago. CompletarPago branches on the same tipo text and reads the values back through
' small typed lookup helpers. The keys used in both methods must stay identical, since a missing
' key silently becomes an empty or default value.
Imports modEntities

Public Class ClsDatosPagoMasivo

    Enum TipoCampo
        Texto
        Numero
        Combo
        Fecha
        Proveedor
    End Enum

    ''' <summary>
    ''' One field to request from the user; Clave is the dictionary key CompletarPago later reads,
    ''' and Origen, DisplayMember and ValueMember bind a Combo field to its list.
    ''' </summary>
    Class Campo

        Public Property Clave As String = String.Empty
        Public Property Rotulo As String = String.Empty
        Public Property Tipo As TipoCampo = TipoCampo.Texto
        Public Property Obligatorio As Boolean = True ' Hay que llenarlo para poder confirmar
        Public Property PorPago As Boolean = False ' false: Se carga una sola vez para toda la tanda. true: Se carga por recibo
        Public Property Origen As System.Collections.IList = Nothing ' Solo para cuando es Tipo Combo
        Public Property DisplayMember As String = String.Empty
        Public Property ValueMember As String = String.Empty
        Public Property ValorInicial As Object = Nothing
        Public Property ConHora As Boolean = False 'Solo para Tipo Fecha
        Public Property InicialEsImporteDelRecibo As Boolean = False ' El valor inicial es el importe del recibo
        Public Property Ancho As Integer = 130 'Opcional, en las columnas

    End Class

    ''' <summary>
    ''' Fields in the order Agregar added them; Campos, Comunes and PorPago all keep that order.
    ''' </summary>
    Private ReadOnly _campos As New List(Of Campo)
    Private _resumen As String = String.Empty

    Public ReadOnly Property Campos As List(Of Campo)
        Get
            ' Returns the internal list itself, so changes made through it alter what Comunes,
            ' PorPago and PideDatos report.
            Return _campos
        End Get
    End Property

    Public ReadOnly Property Comunes As List(Of Campo)
        Get
            ' FindAll builds a new list on each call, keeping insertion order, so editing the
            ' result does not touch _campos.
            Return _campos.FindAll(Function(c) c.PorPago = False)
        End Get
    End Property

    Public ReadOnly Property PorPago As List(Of Campo)
        Get
            Return _campos.FindAll(Function(c) c.PorPago = True)
        End Get
    End Property

    Public ReadOnly Property PideDatos As Boolean
        Get
            ' False for any forma_pago whose tipo matches none of the branches in ParaFormaPago,
            ' since no field is added then.
            Return _campos.Count > 0
        End Get
    End Property

    Public ReadOnly Property Resumen As String
        Get
            Return _resumen
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty instance rather than Nothing when fp or its tipo is missing.
    ''' </summary>
    Public Shared Function ParaFormaPago(fp As forma_pago) As ClsDatosPagoMasivo
        Dim d As New ClsDatosPagoMasivo
        If fp Is Nothing OrElse fp.tipo Is Nothing Then Return d

        ' Matching is done on trimmed upper-case text, so " cheque " and "CHEQUE" are treated
        ' alike.
        Dim tipo As String = fp.tipo.Trim.ToUpper
        ' Branch order matters because Contains is used: "TRANSFERENCIA CRUZADA" must be tested
        ' before plain "TRANSFERENCIA", which would otherwise also match it. Any tipo containing
        ' CHEQUE, including the e-cheq variant, takes this branch.
        If tipo.Contains("CHEQUE") Then
            d.Agregar("banco", "Banco", TipoCampo.Texto, True, False, 130)
            d.Agregar("nro_cheque", "Nro de cheque", TipoCampo.Texto, True, True, 130)
            d.Agregar("fecha_emision", "Emisión", TipoCampo.Fecha, True, True, 110, ClsMain.FechaHoy)
            d.Agregar("vencimiento", "Vencimiento", TipoCampo.Fecha, True, True, 110, ClsMain.FechaHoy)
            d._resumen = "El cheque pide banco, número, emisión y vencimiento. El banco se carga una sola vez para toda la tanda; el número y las fechas se piden por cada recibo."

        ElseIf tipo.Contains("TRANSFERENCIA CRUZADA") Then
            d.Agregar("proveedor", "Proveedor destinatario", TipoCampo.Proveedor, True, False)
            ' Agregar returns the new Campo so the extra flag can be set inline.
            d.Agregar("fechahora", "Fecha y hora", TipoCampo.Fecha, True, False, 140, ClsMain.FechaHora).ConHora = True
            d.Agregar("nro_referencia", "Nro de referencia", TipoCampo.Texto, True, True, 150)
            d._resumen = "La transferencia cruzada pide el proveedor destinatario y el número de referencia. El proveedor se elige una sola vez para toda la tanda; la referencia se pide por cada recibo."

        ElseIf tipo.Contains("TRANSFERENCIA") Then
            ' The combo list is built at this moment from the active accounts; its items are what
            ' CompletarPago later casts to banco_sucursal_cuenta.
            d.Agregar("cuenta_destino", "Cuenta destino", TipoCampo.Combo, True, False, 220, Nothing, CuentasDestino(), "v_Descripcion", "id")
            d.Agregar("fechahora", "Fecha y hora", TipoCampo.Fecha, True, False, 140, ClsMain.FechaHora).ConHora = True
            d.Agregar("nro_referencia", "Nro de referencia", TipoCampo.Texto, True, True, 150)
            d._resumen = "La transferencia pide cuenta destino y número de referencia. La cuenta se carga una sola vez para toda la tanda; el número de referencia se pide por cada recibo."

        Else
            ' The remaining methods match by exact text only; any other tipo leaves the field list
            ' empty.
            Select Case tipo
                Case "RETENCION"
                    d.Agregar("retencion", "Retención", TipoCampo.Combo, True, False, 220, Nothing, RetencionesSufridas(), "nombre", "id")
                    d.Agregar("fecha_retencion", "Fecha", TipoCampo.Fecha, True, False, 120, ClsMain.FechaHoy) ' No usan hora, van fecha actual
                    d.Agregar("nro_retencion", "Nro de retención", TipoCampo.Texto, True, True, 150)
                    ' The per-receipt net amount starts from the receipt amount, while the
                    ' withheld amount itself is taken from p.importe in CompletarPago.
                    d.Agregar("importe_neto", "Importe neto", TipoCampo.Numero, True, True, 120).InicialEsImporteDelRecibo = True
                    d._resumen = "La retención pide el tipo, el número y el importe neto. El tipo y la fecha se cargan una sola vez para toda la tanda; el número y el importe neto se piden por cada recibo."

                Case "VALE"
                    d.Agregar("convenio", "Convenio", TipoCampo.Combo, True, False, 220, Nothing, Convenios(), "nombre", "entidad_id")
                    ' Starts at one installment.
                    d.Agregar("vale_cuotas", "Cuotas", TipoCampo.Numero, True, False, 80, 1)
                    d.Agregar("vale_vencimiento", "Primer vencimiento", TipoCampo.Fecha, True, False, 140, ClsMain.FechaHoy)
                    d.Agregar("vale_comprobante", "Nro de comprobante", TipoCampo.Texto, True, True, 150)
                    d._resumen = "El vale pide el convenio, las cuotas y el número de comprobante. El convenio, las cuotas y el vencimiento se cargan una sola vez para toda la tanda; el comprobante se pide por cada recibo."

                Case "CUENTA DIGITAL"
                    d.Agregar("cuenta_digital", "Cuenta digital", TipoCampo.Combo, True, False, 220, Nothing, CuentasDigitales(), "v_Descripcion", "id")
                    d.Agregar("nro_cupon", "Nro de cupón", TipoCampo.Texto, False, True, 130)
                    d._resumen = "La cuenta digital se carga una sola vez para toda la tanda. El número de cupón, que es opcional, se puede cargar por cada recibo."

            End Select
        End If

        Return d
    End Function

    Private Function Agregar(clave As String, rotulo As String, tipo As TipoCampo, obligatorio As Boolean,
                             Optional porPago As Boolean = False, Optional ancho As Integer = 130, Optional valorInicial As Object = Nothing,
                             Optional origen As IList = Nothing, Optional displayMember As String = "", Optional valueMember As String = "") As Campo
        ' The optional arguments let each call set only what differs from the Campo defaults.
        Dim c As New Campo With {.Clave = clave, .Rotulo = rotulo, .Tipo = tipo, .Obligatorio = obligatorio, .PorPago = porPago,
            .Ancho = ancho, .ValorInicial = valorInicial, .Origen = origen, .DisplayMember = displayMember, .ValueMember = valueMember}
        _campos.Add(c)
        Return c
    End Function

    ''' <summary>
    ''' Fills the subordinate records of one payment from the batch values (comunes) and this
    ''' receipt's values (propios). Null dictionaries are replaced with empty ones, so every lookup
    ''' falls back to its default. The branch chosen mirrors ParaFormaPago. Sub-objects such as
    ''' ChequeMovimiento or PagoCuenta are assigned to, not created, so they must already exist on
    ''' p.
    ''' </summary>
    Public Shared Sub CompletarPago(p As pago, fp As forma_pago, comunes As Dictionary(Of String, Object),
                                    propios As Dictionary(Of String, Object), cli As cliente)
        If p Is Nothing OrElse fp Is Nothing OrElse fp.tipo Is Nothing Then Return
        If comunes Is Nothing Then comunes = New Dictionary(Of String, Object)
        If propios Is Nothing Then propios = New Dictionary(Of String, Object)

        Dim tipo As String = fp.tipo.Trim.ToUpper
        If tipo.Contains("CHEQUE") Then
            p.ChequeMovimiento.Pago = p
            With p.ChequeMovimiento.Cheque
                .Pago = p
                .banco = Txt(comunes, "banco")
                .pertenece = "TERCERO"
                .titular_cuenta = If(cli Is Nothing, String.Empty, cli.AyN)
                .paguese_a = ClsVariablesSesion.Instancia.Empresa.razonsocial
                ' True only for that exact tipo text; every other cheque kind gets False.
                .e_cheq = tipo = "E-CHEQ CHEQUE TERCERO"
                .nro_cheque = Txt(propios, "nro_cheque")
                .fecha_emision = Fec(propios, "fecha_emision")
                .vencimiento = Fec(propios, "vencimiento")
                ' The cheque amount always equals the payment amount.
                .importe = p.importe
            End With

        ElseIf tipo.Contains("TRANSFERENCIA CRUZADA") Then
            ' TryCast yields Nothing when the stored value is missing or not a proveedor, and then
            ' the recipient fields are left as they were.
            Dim pv As proveedor = TryCast(Obj(comunes, "proveedor"), proveedor)
            With p.PagoCuenta
                .Pago = p
                .nro_referencia = Txt(propios, "nro_referencia")
                .fechahora = Fec(comunes, "fechahora")
                ' Cross transfers clear the bank account link; the recipient is the supplier
                ' instead.
                .banco_sucursal_cuenta_id = 0
                .Banco_sucursal_cuenta = Nothing
                If pv IsNot Nothing Then
                    .npProveedorDestinatario = pv
                    .npProveedorDestinatario_id = pv.id
                End If
            End With

        ElseIf tipo.Contains("TRANSFERENCIA") Then
            Dim bsc As banco_sucursal_cuenta = TryCast(Obj(comunes, "cuenta_destino"), banco_sucursal_cuenta)
            With p.PagoCuenta
                .Pago = p
                .nro_referencia = Txt(propios, "nro_referencia")
                .fechahora = Fec(comunes, "fechahora")
                ' Only the id is stored and the navigation property is cleared; a missing or
                ' wrong-typed selection gives id 0.
                .banco_sucursal_cuenta_id = If(bsc IsNot Nothing, bsc.id, 0)
                .Banco_sucursal_cuenta = Nothing
            End With

        Else
            Select Case tipo
                Case "RETENCION"
                    Dim ret As retencion = TryCast(Obj(comunes, "retencion"), retencion)
                    With p.PagoRetencion
                        .Pago = p
                        .fecha = Fec(comunes, "fecha_retencion")
                        .nro_retencion = Txt(propios, "nro_retencion")
                        If ret IsNot Nothing Then
                            .Retencion = ret
                            .retencion_id = ret.id
                        End If
                        ' The withheld amount is the receipt amount, while the net amount comes
                        ' from the per-receipt field.
                        .importe_retenido = p.importe
                        .importe_neto = Dec(propios, "importe_neto")
                    End With

                Case "VALE"
                    Dim conv As convenio = TryCast(Obj(comunes, "convenio"), convenio)
                    With p.PagoVale
                        .Pago = p
                        If conv IsNot Nothing Then
                            .Convenio = conv
                            .entidad_id = conv.entidad_id
                        End If
                        ' Ent returns 0 for a missing or non-numeric value, and Math.Max raises it
                        ' to 1, so at least one line is generated.
                        .cuotas = Math.Max(1, Ent(comunes, "vale_cuotas"))

                        Dim vto As DateTime = Fec(comunes, "vale_vencimiento")
                        ' Each due date comes from vto plus i - 1 months rather than by adding a
                        ' month to the previous one. For example, a first due date of 15 Mar with
                        ' 3 installments gives 15 Mar, 15 Apr and 15 May.
                        Dim comp As String = Txt(propios, "vale_comprobante")

                        ' Lines are rebuilt from scratch, so running this again on the same
                        ' payment does not duplicate them.
                        .lstPagoValeLinea.Clear()
                        For i As Integer = 1 To .cuotas
                            Dim l As New pago_vale_linea
                            ' For convenios whose tipo_comprobante is UNICO, every line shares one
                            ' number; otherwise a numeric number is incremented per installment.
                            ' For example, "0045" with 3 installments gives "0045", "0046" and
                            ' "0047", padded back to the original length because it starts with
                            ' zero. "45" gives "45", "46" and "47" with no padding. Non-numeric
                            ' text is copied unchanged.
                            If conv IsNot Nothing AndAlso conv.tipo_comprobante = "UNICO" Then
                                l.nro_comprobante = comp
                            ElseIf IsNumeric(comp) Then
                                l.nro_comprobante = CStr(CDec(comp) + (i - 1)).PadLeft(If(comp.StartsWith("0"), comp.Length, 0), "0"c)
                            Else
                                l.nro_comprobante = comp
                            End If
                            l.cuota = i
                            ' The first installment takes p.PrimerCuota(); each later one gets the
                            ' total divided by the installment count, so 300 over 3 gives 100.
                            If i = 1 Then
                                l.importe = p.PrimerCuota()
                            Else
                                l.importe = p.importe / .cuotas
                            End If
                            l.vencimiento = vto.AddMonths(i - 1)
                            .lstPagoValeLinea.Add(l)
                        Next
                    End With

                Case "CUENTA DIGITAL"
                    Dim cd As cuenta_digital = TryCast(Obj(comunes, "cuenta_digital"), cuenta_digital)
                    With p.PagoDigital
                        .Pago = p
                        .nro_cupon = Txt(propios, "nro_cupon")
                        ' An unselected or wrong-typed account stores id 0.
                        .cuenta_digital_id = If(cd IsNot Nothing, cd.id, 0)
                    End With
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shared lookup for the typed helpers below: a null dictionary or a missing key gives Nothing.
    ''' </summary>
    Private Shared Function Obj(ByVal d As Dictionary(Of String, Object), ByVal clave As String) As Object
        Dim o As Object = Nothing
        If d IsNot Nothing AndAlso d.TryGetValue(clave, o) Then Return o
        Return Nothing
    End Function

    ''' <summary>
    ''' A missing value becomes an empty string; a present one is converted to text and trimmed.
    ''' </summary>
    Private Shared Function Txt(ByVal d As Dictionary(Of String, Object), ByVal clave As String) As String
        Dim o As Object = Obj(d, clave)
        If o Is Nothing Then Return String.Empty
        Return o.ToString.Trim
    End Function

    ''' <summary>
    ''' Anything missing or not recognised as a date falls back to ClsMain.FechaHoy.
    ''' </summary>
    Private Shared Function Fec(ByVal d As Dictionary(Of String, Object), ByVal clave As String) As DateTime
        Dim o As Object = Obj(d, clave)
        If o Is Nothing OrElse Not IsDate(o) Then Return ClsMain.FechaHoy
        Return CDate(o)
    End Function

    ''' <summary>
    ''' Missing or non-numeric input gives 0. CInt rounds fractional input to the nearest integer
    ''' with halves going to even, so "2.5" becomes 2.
    ''' </summary>
    Private Shared Function Ent(ByVal d As Dictionary(Of String, Object), ByVal clave As String) As Integer
        Dim o As Object = Obj(d, clave)
        If o Is Nothing OrElse Not IsNumeric(o) Then Return 0
        Return CInt(o)
    End Function

    ''' <summary>
    ''' Missing or non-numeric input gives 0.
    ''' </summary>
    Private Shared Function Dec(ByVal d As Dictionary(Of String, Object), ByVal clave As String) As Decimal
        Dim o As Object = Obj(d, clave)
        If o Is Nothing OrElse Not IsNumeric(o) Then Return 0D
        Return CDec(o)
    End Function

    Private Shared Function CuentasDestino() As IList
        ' Active accounts, except those whose tipo is "CUENTA TARJETA".
        Return (From c In ClsEnumerados.Instancia.lstBancoSucursalCuentaActivas
                Where c.tipo <> "CUENTA TARJETA").ToList
    End Function

    Private Shared Function RetencionesSufridas() As IList
        ' Only withholdings whose tipo is "SUFRIDA".
        Return (From r In ClsEnumerados.Instancia.lstRetencion
                Where r.tipo = "SUFRIDA").ToList
    End Function

    Private Shared Function Convenios() As IList
        ' Keeps the convenios whose baja_convenio still equals the default value
        ' dbCOLUMNS.getDefaultValue returns for that column.
        Return ClsEnumerados.Instancia.lstConvenios.FindAll(Function(x) x.baja_convenio = dbCOLUMNS.getDefaultValue(x.baja_convenio))
    End Function

    Private Shared Function CuentasDigitales() As IList
        ' Returns the shared list as it is, with no filtering.
        Return ClsEnumerados.Instancia.lst_cuenta_digital
    End Function
End Class
