Imports MySql.Data.MySqlClient

Public Class sucursal
    Inherits EntidadBase

    Public Property id As Integer
    Public Property empresa_id As Integer
    Public Property entidad_id As Integer
    Public Property nro As Integer
    Public Property nombre As String
    Public Property direccion As String
    Public Property localidad_id As Integer
    Public Property latitud As Double
    Public Property longitud As Double
    Public Property pic_icon As Byte()

    Private _Localidad As localidad
    Public ReadOnly Property Localidad As localidad
        Get
            ' The query uses the session connection without a transaction. When no row is found,
            ' an empty localidad is cached, so later reads neither query again nor return Nothing.
            ' A later change to localidad_id is not seen.
            If _Localidad Is Nothing Then _Localidad = If(FillOne(Of localidad)("SELECT * FROM localidad WHERE id = @p0", ClsVariablesSesion.Instancia.getConn, Nothing, localidad_id), New localidad)
            Return _Localidad
        End Get
    End Property

    ''' <summary>"Company - branch", as the maps label the branch.</summary>
    Public ReadOnly Property v_EmpresaSucursal As String
        Get
            ' The company is queried on every read. If it is not found, only the branch name is
            ' returned; otherwise the result is razonsocial, " - ", then nombre.
            Dim e = empresa.FillById(empresa_id, ClsVariablesSesion.Instancia.getConn, ClsVariablesSesion.Instancia.getTrn)
            Return If(e Is Nothing, nombre, e.razonsocial & " - " & nombre)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return nombre
    End Function

    ''' <summary>
    ''' Returns whatever FillOne gives when no branch has this id.
    ''' </summary>
    Public Shared Function FillById(id As Integer, conn As MySqlConnection, Optional trn As MySqlTransaction = Nothing) As sucursal
        Return FillOne(Of sucursal)("SELECT * FROM sucursal WHERE id = @p0", conn, trn, id)
    End Function

End Class
