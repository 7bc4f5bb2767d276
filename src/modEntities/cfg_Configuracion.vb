''' <summary>The project the system runs for and the parameters read through typed names.</summary>
Partial Public Class cfg_Configuracion

    Public Enum cfg_proyecto
        GENERICO = 0
        E4
        NEW_GARDETRO
        elravan
    End Enum

    Public Property proyecto As cfg_proyecto = cfg_proyecto.GENERICO

End Class
