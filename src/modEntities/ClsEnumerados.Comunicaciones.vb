''' <summary>Session list of the mail templates in force; it reloads on the next read after it is set to Nothing.</summary>
Partial Public Class ClsEnumerados

    Private _lstSalutacionPlantillaActiva As List(Of salutacion)
    Public Property lstSalutacionPlantillaActiva As List(Of salutacion)
        Get
            If _lstSalutacionPlantillaActiva Is Nothing Then _lstSalutacionPlantillaActiva = salutacion.FillListPlantillaActiva()
            Return _lstSalutacionPlantillaActiva
        End Get
        Set(value As List(Of salutacion))
            _lstSalutacionPlantillaActiva = value
        End Set
    End Property

End Class
