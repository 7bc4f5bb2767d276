''' <summary>
''' Una "fila" para mostrar en la grilla de recibos. Puede ser:
'''   - Cabecera: un recibo (id, fecha, cliente, total, etc.) - solo en modo agrupado.
'''   - Detalle: una línea del recibo (factura, saldo, pago, adelanto)
''' Se arma a partir de una lista de recibos. En modo plano se arma una fila por línea.
''' </summary>
Public Class ClsFilaRecibo

    Public Property EsCabecera() As Boolean
    Public Property Recibo() As modEntities.recibo
    Public Property Linea() As modEntities.recibo_linea

    ' En modo agrupado, la cabecera representa el agregado de todas las líneas ACTIVAS.
    ' Estos campos calculados permiten sumarlos sin repetir lógica en el grid.
    Public ReadOnly Property id() As Integer
        Get
            ' Header ids are recibo ids and detail ids are line ids. The two can coincide, so
            ' id alone does not identify a row.
            If EsCabecera Then
                Return Recibo.id
            End If
            Return Linea.id
        End Get
    End Property
    Public ReadOnly Property descripcion() As String
        Get
            If EsCabecera Then
                Dim clNombre As String = String.Empty
                If Recibo.Cliente IsNot Nothing Then
                    clNombre = Recibo.Cliente.AyN
                End If
                Return $"Recibo · {clNombre}"
            End If
            Return If(String.IsNullOrWhiteSpace(Linea.descripcion), Linea.comprobante, Linea.descripcion)
        End Get
    End Property
    Private _importe As Decimal
    Public ReadOnly Property importe() As Decimal
        Get
            If EsCabecera Then
                ' _importe is only filled for headers. Details read the line's own importe.
                Return _importe
            End If
            Return Linea.importe
        End Get
    End Property
    Private _plano As Boolean
    Public ReadOnly Property vDetalleFormasDePago() As String
        Get
            If EsCabecera Then
                Return Recibo.vDetallePagos
            End If
            ' En modo plano, cada línea mantiene la info de la forma de pago del recibo
            ' para que la grilla plana la muestre sin duplicar filas.
            If _plano Then Return Linea.vDetalleFormasDePago
            Return String.Empty
        End Get
    End Property

    Private _saldoCtaCte As String = String.Empty
    Public ReadOnly Property vSaldoCtaCte() As String
        Get
            Return _saldoCtaCte
        End Get
    End Property

    ' Devuelve SOLO las líneas activas (estado != "D") del recibo padre.
    Private Function LineasActivas() As List(Of modEntities.recibo_linea)
        If Recibo Is Nothing OrElse Recibo.lst_ReciboLinea Is Nothing Then Return New List(Of modEntities.recibo_linea)
        ' Lines with EstadoFila "D" are excluded. CStr makes the comparison a string
        ' comparison.
        Return Recibo.lst_ReciboLinea.FindAll(Function(l) CStr(l.EstadoFila) <> "D")
    End Function

    ''' <summary>
    ''' Arma la lista de filas para la grilla a partir de la lista de recibos.
    ''' </summary>
    ''' <param name="lstRecibos">Recibos a mostrar.</param>
    ''' <param name="agrupado">True = cabecera por recibo + líneas anidadas; False = una fila por línea (aplanado sin cabecera).</param>
    ''' <param name="hr">Hoja actual (opcional). Si se pasa y está viva, se usa snapshot: solo cuentan pagos anteriores y saldo pendiente vs lo entregado.</param>
    Public Shared Function ArmarFilas(lstRecibos As List(Of modEntities.recibo), agrupado As Boolean, Optional hr As modEntities.hoja_ruta = Nothing) As List(Of ClsFilaRecibo)
        Dim lstRet As New List(Of ClsFilaRecibo)
        If lstRecibos Is Nothing Then Return lstRet

        Dim idsHoja As List(Of Integer) = Nothing
        If hr IsNot Nothing Then
            idsHoja = ClsLogistica.IdsComprobantesDeLaHoja(hr, 0)
        End If

        For Each r In lstRecibos

            ' Nothing entries in the list are skipped.
            If r Is Nothing Then Continue For
            ' Solo se toman las líneas activas
            Dim lineasValidas As New List(Of modEntities.recibo_linea)
            If r.lst_ReciboLinea IsNot Nothing Then
                lineasValidas = r.lst_ReciboLinea.FindAll(Function(x) CStr(x.EstadoFila) <> "D")
            End If

            Dim pagosAnteriores As Decimal = PagosDeLaHoja(r, lineasValidas, idsHoja)

            If agrupado Then

                'Primero se genera la cabecera
                Dim cabecera = New ClsFilaRecibo With {.EsCabecera = True, .Recibo = r, .Linea = Nothing}
                ' Se calcula el agregado sobre las líneas activas ya filtradas: lineasValidas.
                cabecera._importe = lineasValidas.Sum(Function(l) l.importe)
                ' Saldo pendiente de la cabecera = suma de saldoPendiente de las líneas que
                ' pertenecen a la hoja, menos los pagos del recibo que corresponden a la hoja.

                ' Líneas del recibo que pertenecen a la hoja
                Dim lineasDeLaHoja As New List(Of modEntities.recibo_linea)
                If r.lst_ReciboLinea IsNot Nothing Then
                    lineasDeLaHoja = lineasValidas.FindAll(Function(l) EsDeLaHoja(l, idsHoja))
                End If

                Dim sumSaldos As Decimal = lineasDeLaHoja.Sum(Function(l) ClsLogistica.SaldoPendienteDeLinea(l))
                ' Example: line balances 300 and 200 with pagosAnteriores 150 give 350,
                ' rounded away from zero to 2 decimals and formatted as currency in the
                ' current culture. The result can be negative.
                cabecera._saldoCtaCte = Math.Round(sumSaldos - pagosAnteriores, 2, MidpointRounding.AwayFromZero).ToString("C2")

                lstRet.Add(cabecera)
            End If

            Dim pagoSinAplicar As Decimal = pagosAnteriores
            For Each l In lineasValidas
                Dim det = New ClsFilaRecibo With {.EsCabecera = False, .Recibo = r, .Linea = l, ._plano = Not agrupado}
                ' In grouped mode details keep an empty _saldoCtaCte, so the balance appears
                ' only on the header.
                If Not agrupado Then
                    If EsDeLaHoja(l, idsHoja) Then
                        ' pagosAnteriores of the recibo is subtracted once, on the first line
                        ' of the hoja.
                        det._saldoCtaCte = Math.Round(ClsLogistica.SaldoPendienteDeLinea(l) - pagoSinAplicar, 2, MidpointRounding.AwayFromZero).ToString("C2")
                        pagoSinAplicar = 0D
                    Else
                        ' Línea de otra jornada/hoja: no arrastra saldo de ésta (igual que cabecera agrupada).
                        det._saldoCtaCte = String.Empty
                    End If
                End If
                lstRet.Add(det)
            Next
        Next
        Return lstRet
    End Function

    Private Shared Function PagosDeLaHoja(rec As modEntities.recibo, lineas As List(Of modEntities.recibo_linea), idsHoja As List(Of Integer)) As Decimal
        ' Solo valido de mostrar el pago del recibo si es de la hoja y no lo diferimos con un futuro debito
        ' en el que va a cobrar la hoja siguiente

        Dim pagosAnteriores As Decimal = rec.lst_Pago.Sum(Function(p) p.importe)

        ' Las lineas pendientes (no las que tienen diferencia de entradas a entregar)
        Dim lineasDelDiaSiguiente As List(Of modEntities.recibo_linea) = lineas.FindAll(Function(l) Not EsDeLaHoja(l, idsHoja))

        ' Las lineas de entrada de dia siguiente van en la hoja de ruta del dia siguiente, excluidas de esta jornada.
        Return pagosAnteriores - lineasDelDiaSiguiente.Sum(Function(l) l.importe)

    End Function

    ''' <summary>
    ''' Indica si la línea es de una hoja de la lista
    ''' </summary>
    Private Shared Function EsDeLaHoja(l As modEntities.recibo_linea, idsHoja As List(Of Integer)) As Boolean
        ' A Nothing idsHoja means no hoja was given, so every line counts as part of it.
        If idsHoja Is Nothing Then Return True ' hoja recargada de DB: todos los pagos del recibo cuentan
        ' Membership is decided by factura_id alone.
        Return idsHoja.Contains(l.factura_id)
    End Function

End Class
