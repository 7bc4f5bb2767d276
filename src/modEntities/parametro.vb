Imports MySql.Data.MySqlClient

''' <summary>A named setting of the system, kept in the table parametro. A missing one is created with its default.</summary>
Public Class parametro
    Inherits EntidadBase

    Public Property id As Integer
    Public Property nombre As String
    Public Property valor As String
    Public Property descripcion As String
    Public Property acceso As Integer
    Public Property grupos As String
    Public Property sucursal_id As Integer

    ''' <summary>
    ''' The global setting: branch 0 and Sistema access by default.
    ''' </summary>
    Public Shared Function GetValor(nombre As String, valorDefecto As Object, descripcion As String, Optional acceso As ClsEnumerados.Acceso = ClsEnumerados.Acceso.Sistema, Optional grupos As String = "") As String
        Return Leer(nombre, valorDefecto, descripcion, 0, acceso, grupos)
    End Function

    ''' <summary>
    ''' The per-branch setting. It is told apart from the global overload by the Integer fourth
    ''' argument, so GetValor(n, d, desc, 5) picks this one.
    ''' </summary>
    Public Shared Function GetValor(nombre As String, valorDefecto As Object, descripcion As String, sucursalId As Integer, Optional acceso As ClsEnumerados.Acceso = ClsEnumerados.Acceso.Sucursal) As String
        Return Leer(nombre, valorDefecto, descripcion, sucursalId, acceso, "")
    End Function

    ''' <summary>The dates a list opens with: from the parameter's months back (meses by default) to today.</summary>
    Public Shared Sub GetBusquedaInicialDesdeHasta(ByRef desde As Date, ByRef hasta As Date, clave As String, Optional meses As Integer = 1)
        ' The key is built from the trimmed, upper-cased clave: " ventas" looks up "BUSQUEDA
        ' INICIAL MESES VENTAS". Val gives 0 for non-numeric text, which makes desde equal to
        ' today.
        Dim m = CInt(Val(GetValor("BUSQUEDA INICIAL MESES " & clave.Trim.ToUpper, meses, "Meses hacia atrás con que abre la búsqueda de " & clave & ".")))
        hasta = ClsVariablesSesion.Instancia.FechaHoy
        desde = hasta.AddMonths(-m)
    End Sub

    Private Shared Function Leer(nombre As String, valorDefecto As Object, descripcion As String, sucursalId As Integer, acceso As ClsEnumerados.Acceso, grupos As String) As String
        ' Trimming makes " X" and "X" the same row.
        nombre = nombre.Trim
        Dim conn = ClsVariablesSesion.Instancia.getConn
        Dim trn = ClsVariablesSesion.Instancia.getTrn
        ' The match is exact on both name and branch, so a branch that has no row of its own does
        ' not fall back to branch 0.
        Dim p = FillOne(Of parametro)("SELECT * FROM parametro WHERE nombre = @p0 AND sucursal_id = @p1", conn, trn, nombre, sucursalId)
        If p Is Nothing Then
            ' The first read stores the default, converted by CStr, with Nothing becoming "".
            ' Later reads return the stored value even if the default passed in changes.
            p = New parametro With {.nombre = nombre, .valor = CStr(If(valorDefecto, "")), .descripcion = descripcion,
                                    .acceso = acceso, .grupos = grupos, .sucursal_id = sucursalId}
            p.Insert(conn, trn)
        End If
        Return p.valor
    End Function

End Class
