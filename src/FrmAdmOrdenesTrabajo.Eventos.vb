' Adds to the partial form class a delegate type for handlers that take a MotivoRefresh value.
Imports modReportes
Imports modEntities
Imports modEntities.ClsEnumerados

Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Localization
Imports modPermisos

Partial Public Class FrmAdmOrdenesTrabajo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matching handlers receive only the reason value, with no sender argument.
    ''' </summary>
    Public Delegate Sub RefreshNeededEventHandler(ByVal motivo As ClsEnumerados.MotivoRefresh)

End Class
