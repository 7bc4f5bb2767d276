''' <summary>
''' Una "fila" de la grilla de liquidación. Puede representar:
'''   - Una cabecera de agrupación (un cliente con varios comprobantes).
'''   - Un comprobante individual (con o sin cliente visible).
''' Se calcula a partir de las filas de hoja_ruta_comprobante de la hoja de ruta.
''' </summary>
Public Class ClsFilaLiquidacion
    ''' <summary>
    ''' Header rows have HRC = Nothing. Every HRC-backed getter checks EsCabecera first, so a
    ''' row with HRC Nothing must keep EsCabecera True.
    ''' </summary>
    Public Property EsCabecera() As Boolean

    ''' <summary>
    ''' Clave estable para identificar el grupo - permite expandir/colapsar y ordenar.
    ''' </summary>
    Public Property Clave() As String

    Public Property HRC() As modEntities.hoja_ruta_comprobante

    Public Property CantComprobantes() As Integer
    Public Property v_ClienteAyN() As String

    Public ReadOnly Property v_Comprobante() As String
        Get
            ' A header shows its count, e.g. "3 comprob.".
            If EsCabecera Then Return $"{CantComprobantes} comprob."
            Return HRC.v_Comprobante
        End Get
    End Property
    Public ReadOnly Property vFormaPago() As String
        Get
            If EsCabecera Then Return String.Empty
            Return HRC.vFormaPago
        End Get
    End Property
    Public ReadOnly Property v_Zona() As String
        Get
            If EsCabecera Then Return String.Empty
            Return HRC.v_Zona
        End Get
    End Property

    ''' <summary>
    ''' This is a stored value, not read from HRC. ArmarFilas copies it at build time, so later
    ''' changes to the HRC only show after rebuilding the rows. The same applies to vDevImporte
    ''' and vYaCobrado.
    ''' </summary>
    Public Property v_TotalComprobante() As Decimal

    ''' <summary>
    ''' Importe ya cobrado del comprobante. En una cabecera es la suma de los
    ''' importes ya cobrados de sus detalles.
    ''' </summary>
    Public Property vYaCobrado() As Decimal

    ''' <summary>
    ''' Recalcula vYaCobrado de cada detalle a partir de su comprobante y, en las
    ''' cabeceras, lo suma sobre los detalles con la misma clave.
    ''' </summary>
    Public Shared Sub RecalcularYaCobrado(filas As List(Of ClsFilaLiquidacion))
        ' A Nothing list is a no-op, and an empty list leaves nothing to update.
        If filas Is Nothing Then Return

        ' En el modelo snapshot ya tenemos PagosDeLaHoja precalculado por comprobante
        ' (cada hoja incluye en su total los pagosAnteriores de todas las previas del
        ' cliente). No corresponde acumular cross-hoja: cada HRC individual ya trae
        ' su contribución completa.
        For Each f In filas
            ' Details are refreshed before the header loop so the headers sum the new values.
            ' Swapping the two loops would leave stale header totals.
            If Not f.EsCabecera Then f.vYaCobrado = ClsLogistica.YaCobradoDelComprobante(f.HRC)
        Next

        ' Actualizar cabeceras con la suma de sus hijos (muestra total pagado del grupo)
        For Each cab In filas.FindAll(Function(f) f.EsCabecera)
            ' Matching is by Clave alone, so filas should come from a single ArmarFilas call.
            ' Otherwise unrelated rows sharing a key would be summed.
            Dim grupo = filas.FindAll(Function(f) Not f.EsCabecera AndAlso f.Clave = cab.Clave)
            cab.vYaCobrado = grupo.Sum(Function(f) f.vYaCobrado)
        Next
    End Sub

    Public ReadOnly Property vDevComprobantes() As String
        Get
            If EsCabecera Then Return String.Empty
            Return HRC.vDevComprobantes
        End Get
    End Property
    Public Property vDevImporte() As Decimal

    Public Property v_ACtaCte() As Boolean
        Get
            If EsCabecera Then Return False
            Return HRC.v_ACtaCte
        End Get
        Set(value As Boolean)
            ' Ignored on headers. On details it writes through to the HRC row.
            If Not EsCabecera Then HRC.v_ACtaCte = value
        End Set
    End Property
    Public ReadOnly Property v_EnCtaCte() As Boolean
        Get
            If EsCabecera Then Return False
            Return HRC.v_EnCtaCte
        End Get
    End Property

    Public ReadOnly Property factura_id() As Integer
        Get
            If EsCabecera Then Return 0
            Return HRC.factura_id
        End Get
    End Property

    Public ReadOnly Property estado() As String
        Get
            If EsCabecera Then Return String.Empty
            Return HRC.estado
        End Get
    End Property

    Public ReadOnly Property vStrComprobante() As String
        Get
            If EsCabecera Then Return $"{CantComprobantes} comprob."
            Return HRC.vStrComprobante
        End Get
    End Property

    Public ReadOnly Property vNroOE() As String
        Get
            If EsCabecera Then Return String.Empty
            Return HRC.vNroOE
        End Get
    End Property

    Public ReadOnly Property vDireccCliente() As String
        Get
            If EsCabecera Then Return String.Empty
            Return HRC.vDireccCliente
        End Get
    End Property

    ''' <summary>
    ''' Indica si este comprobante ya tiene un recibo asociado marcado como cargado.
    ''' Solo aplica a filas detalle (no cabecera).
    ''' </summary>
    Public ReadOnly Property vCargada() As Boolean
        Get
            If EsCabecera Then Return False
            Return HRC.vCargada
        End Get
    End Property

    '''<summary>
    ''' Clave para agrupar filas en la liquidación. Dos comprobantes se agrupan si mismo
    ''' cliente + mismo tipo fiscal (Fiscal/No Fiscal) + mismo tipo de comprobante
    ''' (FACTURA A/B/C, RECIBO, PRESUPUESTO, NOTA DE CREDITO, etc.) + mismo pto. de venta.
    ''' </summary>
    Public Shared Function ArmarClave(c As modEntities.hoja_ruta_comprobante) As String
        Dim clienteId As Integer = 0
        Dim fiscal As Boolean = False
        Dim ptoVtaNro As Integer = 0
        Dim tipo As String = String.Empty

        If c.Factura IsNot Nothing Then
            tipo = If(c.Factura.tipo, String.Empty).ToUpper
            If c.Factura.Cliente IsNot Nothing Then clienteId = c.Factura.Cliente.id
            If c.Factura.Pto_vta IsNot Nothing Then
                fiscal = c.Factura.Pto_vta.fiscal
                ptoVtaNro = c.Factura.Pto_vta.nro
            End If
        End If

        ' Key format example: client 12, a fiscal point of sale 3 and type "FACTURA A" give
        ' "12|F|FACTURA A|3". A missing Factura, Cliente or Pto_vta leaves 0, "NF" or empty,
        ' so every row without a loaded factura shares "0|NF||0" and they all fall into one
        ' group.
        Return $"{clienteId}|{If(fiscal, "F", "NF")}|{tipo}|{ptoVtaNro}"
    End Function

    ''' <summary>
    ''' Clave permisiva que agrupa por "entidad de negocio" (la persona/cuenta que carga
    ''' el recibo), ignorando el tipo de documento fiscal. Pensada para resolver recibos
    ''' que agrupan facturas de tipos distintos (ej: si en un recibo de un consejo se
    ''' mezclan Factura B con Factura C, igual deben ir anidadas bajo la cuenta del
    ''' recibo, no cada factura como raíz separada).
    '''
    ''' Prioridad al decidir el cliente:
    '''   1. Factura.Cliente (si hay factura)
    '''   2. Recibo.Cliente (si se liquida el recibo mismo)
    '''   3. Cliente_sucursal.cliente_id (proxy de quien paga/recibe)
    '''   4. Fallback al id del comprobante (evita colapsar en un único grupo gigante
    '''      y devuelve una clave única para este comprobante)
    ''' </summary>
    Public Shared Function ArmarClaveCliente(c As modEntities.hoja_ruta_comprobante) As String
        ' The order of these checks sets the precedence: the factura's client wins over the
        ' recibo's client, which wins over the branch's cliente_id.
        If c.factura_id > 0 AndAlso c.Factura IsNot Nothing AndAlso c.Factura.Cliente IsNot Nothing Then
            Return $"C{c.Factura.Cliente.id}"
        ElseIf c.recibo_id > 0 AndAlso c.Recibo IsNot Nothing AndAlso c.Recibo.Cliente IsNot Nothing Then
            Return $"C{c.Recibo.Cliente.id}"
        ElseIf c.cliente_sucursal_id > 0 AndAlso c.Cliente_sucursal IsNot Nothing Then
            Return $"C{c.Cliente_sucursal.cliente_id}"
        Else
            ' The "S" prefix plus the row's own id cannot collide with any "C" client key. A
            ' row with no resolvable client therefore never joins another group.
            Return $"S{c.id}"
        End If
    End Function

    ''' <summary>
    ''' Devuelve un tipo semántico del comprobante para decidir en un bucle de agrupación:
    '''   - "RECIBO" si la fila no tiene factura asociada y sí un recibo.
    '''   - Tipo de Factura (FACTURA A/B/C, NOTA DE CREDITO, etc.) si hay factura.
    '''   - "REMITO" si la fila tiene un remito.
    '''   - "OTRO" en cualquier otro caso.
    ''' </summary>
    Private Shared Function TipoDeComprobante(c As modEntities.hoja_ruta_comprobante) As String
        ' This check runs before the factura check. Any row with factura_id 0 and a recibo is
        ' "RECIBO", even if remito_id is set. A row with factura_id > 0 but no loaded Factura
        ' falls through to "REMITO" or "OTRO".
        If c.factura_id = 0 AndAlso c.recibo_id > 0 Then Return "RECIBO"
        If c.factura_id > 0 AndAlso c.Factura IsNot Nothing Then Return If(c.Factura.tipo_factura, String.Empty).ToUpper
        If c.remito_id > 0 Then Return "REMITO"
        Return "OTRO"
    End Function

    ''' <summary>
    ''' Determina sin armar las filas si la lista de comprobantes contiene al menos un
    ''' grupo con más de un comprobante. Si no hay grupos multi-cliente+tipo, no tiene
    ''' sentido armar el agrupado (las cabeceras serían redundantes).
    '''
    ''' La clave de grupo es (clienteCtaCte + tipoDeComprobante): dos comprobantes del
    ''' mismo cliente se anidan solo si comparten el mismo tipo (ej: dos recibos, no un
    ''' recibo + una factura). Así se mantiene la simetría entre pendientes/cargados.
    ''' </summary>
    Public Shared Function HayQueAgruparPorCliente(lstHRC As List(Of modEntities.hoja_ruta_comprobante)) As Boolean
        ' Fewer than two rows can never form a group of two.
        If lstHRC Is Nothing OrElse lstHRC.Count < 2 Then Return False

        Dim conteoPor As New Dictionary(Of String, Integer)
        For Each c In lstHRC
            ' Example composite key: "C12|RECIBO".
            Dim clave = ArmarClaveCliente(c) & "|" & TipoDeComprobante(c)
            Dim prev As Integer = 0
            conteoPor.TryGetValue(clave, prev)
            ' prev stays 0 when the key is absent. The first occurrence stores 1, and the
            ' second returns True without scanning the rest.
            If prev > 0 Then Return True
            conteoPor(clave) = 1
        Next
        Return False
    End Function

    ''' <summary>
    ''' Permite detectar si hay grupos multi-comprobante con la clave que se indique.
    ''' Si hay al menos uno, conviene mostrar la vista agrupada con cabeceras.
    ''' </summary>
    Public Shared Function HayQueAgrupar(lstHRC As List(Of modEntities.hoja_ruta_comprobante), Optional clave As Func(Of modEntities.hoja_ruta_comprobante, String) = Nothing) As Boolean
        ' Defaults to ArmarClave. ArmarFilas passes its own key here, so the decision and the
        ' grouping always use the same key.
        If clave Is Nothing Then clave = AddressOf ArmarClave
        If lstHRC Is Nothing OrElse lstHRC.Count < 2 Then Return False
        Dim vistos As New Dictionary(Of String, Integer)
        For Each c In lstHRC
            Dim k = clave(c)
            If vistos.ContainsKey(k) Then
                Return True
            Else
                vistos.Add(k, 1)
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Arma filas de grilla a partir de un snapshot de hoja_ruta_comprobante, con
    ''' cabeceras agrupadoras cuando hay más de un comprobante para la misma clave.
    ''' Es una función pura (no toca la DB) - usa el snapshot dado.
    ''' </summary>
    Public Shared Function ArmarFilas(lstHRC As List(Of modEntities.hoja_ruta_comprobante),
                                      Optional clave As Func(Of modEntities.hoja_ruta_comprobante, String) = Nothing) As List(Of ClsFilaLiquidacion)
        Dim lstRet As New List(Of ClsFilaLiquidacion)
        If clave Is Nothing Then clave = AddressOf ArmarClave

        If lstHRC Is Nothing OrElse lstHRC.Count = 0 Then Return lstRet

        ' The decision covers the whole list. If no key repeats, every row is flat. If any key
        ' repeats, every key gets a header, including groups with a single comprobante.
        If Not HayQueAgrupar(lstHRC, clave) Then
            ' Sin agrupación - filas planas
            For Each c In lstHRC
                ' Capturamos valores en variables locales para evitar closures que
                ' causen problemas de proxy (la expresión lambda referencia 'c' al
                ' momento de evaluar; asignar fuera del initializer es más robusto).
                Dim _total As Decimal = c.v_TotalComprobante
                Dim _cliente As String = c.v_ClienteAyN
                Dim _devImporte As Decimal = c.vDevImporte
                Dim _yaCobrado As Decimal = ClsLogistica.YaCobradoDelComprobante(c)
                lstRet.Add(New ClsFilaLiquidacion With {
                    .EsCabecera = False,
                    .Clave = clave(c),
                    .HRC = c,
                    .v_ClienteAyN = _cliente,
                    .v_TotalComprobante = _total,
                    .vDevImporte = _devImporte,
                    .vYaCobrado = _yaCobrado
                })
            Next
            Return lstRet
        End If

        ' Agrupación: cabecera por clave + detalles
        Dim ordenClaves As New List(Of String)
        Dim grupos As New Dictionary(Of String, List(Of modEntities.hoja_ruta_comprobante))
        For Each c In lstHRC
            Dim k = clave(c)
            If Not grupos.ContainsKey(k) Then
                grupos.Add(k, New List(Of modEntities.hoja_ruta_comprobante))
                ordenClaves.Add(k)
            End If
            grupos(k).Add(c)
        Next

        ' Each header is immediately followed by its details, all carrying the same Clave.
        ' RecalcularYaCobrado matches details to headers through that Clave.
        For Each k In ordenClaves
            Dim g = grupos(k)
            ' Capturamos en listas locales para evitar evaluaciones diferidas sobre
            ' proxies EF. Asignarlos fuera de la expresión de cabecera asegura que
            ' cada v_TotalComprobante/vDevImporte se evaluó al momento en que c
            ' todavía era la proxy válida.
            Dim lstT As New List(Of Decimal)
            Dim lstD As New List(Of Decimal)
            Dim lstY As New List(Of Decimal)
            For Each c In g
                Dim _t As Decimal = c.v_TotalComprobante
                lstT.Add(_t)
                lstD.Add(c.vDevImporte)
                lstY.Add(ClsLogistica.YaCobradoDelComprobante(c))
            Next
            ' The name comes from the first member only. Details get an empty name, so the
            ' client shows once, on the header.
            Dim nombreCliente As String = g.First.v_ClienteAyN

            ' Cabecera
            lstRet.Add(New ClsFilaLiquidacion With {
                .EsCabecera = True,
                .Clave = k,
                .HRC = Nothing,
                .CantComprobantes = g.Count,
                .v_ClienteAyN = nombreCliente,
                .v_TotalComprobante = lstT.Sum(),
                .vDevImporte = lstD.Sum(),
                .vYaCobrado = lstY.Sum()
            })
            ' Detalles - valores explícitos, nunca delegan al HRC del closure
            For Each ci In Enumerable.Range(0, g.Count)
                lstRet.Add(New ClsFilaLiquidacion With {
                    .EsCabecera = False,
                    .Clave = k,
                    .HRC = g(ci),
                    .v_ClienteAyN = String.Empty,
                    .v_TotalComprobante = lstT(ci),
                    .vDevImporte = lstD(ci),
                    .vYaCobrado = lstY(ci)
                })
            Next
        Next
        Return lstRet
    End Function

End Class
