Imports modEntities

''' <summary>Operations on serialized product units; the cart batch creates one and calls none of them.</summary>
Public Class ClsProductoStkExt
    Inherits ClsMain
End Class
