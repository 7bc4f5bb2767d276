Imports MySql.Data.MySqlClient

''' <summary>Base of the logic classes: the session's connection, transaction and dates.</summary>
Public Class ClsMain

    Public ReadOnly Property getConn As MySqlConnection
        Get
            ' The session's getConn opens the connection if it is not already open, so callers
            ' receive an open connection.
            Return ClsVariablesSesion.Instancia.getConn
        End Get
    End Property

    Public ReadOnly Property gettrn As MySqlTransaction
        Get
            ' Nothing when no transaction has been started, or once it has been committed or
            ' rolled back.
            Return ClsVariablesSesion.Instancia.getTrn
        End Get
    End Property

    Public Sub IniciarTrn()
        ' Any transaction still open is rolled back before the new one begins. Calling this twice
        ' therefore discards the work of the first.
        ClsVariablesSesion.Instancia.IniciarTrn()
    End Sub

    Public Shared ReadOnly Property FechaHora As DateTime
        Get
            ' The current local time, including fractions of a second; ClsMain.FechaHoraDB trims
            ' it to whole seconds.
            Return ClsVariablesSesion.Instancia.FechaHora
        End Get
    End Property

    Public Shared ReadOnly Property FechaHoy As Date
        Get
            Return ClsVariablesSesion.Instancia.FechaHoy
        End Get
    End Property

    Public Shared Function getDefaultValue(t As Type) As Object
        Return dbCOLUMNS.getDefaultValue(t)
    End Function

    Public Function get_FirstDay(fecha As Date) As Date
        Return ClsVariablesSesion.Instancia.get_FirstDay(fecha)
    End Function

    Public Function get_LastDay(fecha As Date) As Date
        ' The last second of the month: any day of March gives the 31st at 23:59:59.
        Return ClsVariablesSesion.Instancia.get_LastDay(fecha)
    End Function

End Class
