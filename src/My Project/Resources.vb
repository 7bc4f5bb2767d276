Namespace My.Resources

    ''' <summary>
    ''' The module's resources: its messages, and its images as blank placeholders (nobody has the art).
    ''' </summary>
    <HideModuleName>
    Friend Module Resources

        ''' <summary>
        ''' Every image property below calls this, so each read yields a new 16 by 16 bitmap in the
        ''' default 32-bit ARGB format, with all pixels zero and so fully transparent. The caller
        ''' owns that instance and may dispose it without affecting later reads.
        ''' </summary>
        Private Function Blanco() As Drawing.Bitmap
            Return New Drawing.Bitmap(16, 16)
        End Function

        ''' <summary>
        ''' The message strings are read-only auto properties, set once when the module is
        ''' initialized. Every reader gets the same string, and the texts are fixed Spanish rather
        ''' than looked up per culture.
        ''' </summary>
        Friend ReadOnly Property ATENCION As String = "Atención"

        Friend ReadOnly Property CONFIRMACION_GUARDAR As String = "¿Desea guardar los cambios?"

        Friend ReadOnly Property CONFIRMACION_SALIR As String = "¿Desea salir sin guardar los cambios?"

        Friend ReadOnly Property ERROR_GUARDAR As String = "Se produjo un error al guardar."

        Friend ReadOnly Property EXITO_GUARDAR As String = "Los datos se guardaron correctamente."


        ''' <summary>The page of GoogleControl (src/Resources/GoogleMapZonaPunto.html, embedded).</summary>
        Friend ReadOnly Property GoogleMapZonaPunto As String
            Get
                ' The manifest name is the root namespace plus the file name. If it does not
                ' match, GetManifestResourceStream returns Nothing and the StreamReader
                ' constructor throws ArgumentNullException; Using disposes the reader and with it
                ' the stream.
                Using r As New IO.StreamReader(GetType(Resources).Assembly.GetManifestResourceStream("modLogistica.GoogleMapZonaPunto.html"))
                    ' The whole page is read again on every access, so a caller that uses it more
                    ' than once should keep it in a local.
                    Return r.ReadToEnd()
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Reads of the same property give distinct objects, so comparing two reads by reference
        ''' gives False, and setting a control's image twice allocates twice.
        ''' </summary>
        Friend ReadOnly Property add As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property borrar As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property buscar As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property car_front As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property car_front2_nortario As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property carta As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property client As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property cross As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property cuentas As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property disk As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property equipo_aire As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property excel As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property eye As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property fancybox_overlay As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property historial As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property house As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        ''' <summary>
        ''' This returns the same 16 by 16 blank as the rest, so a layout sized from this image gets
        ''' 16 pixels, not a size taken from the name.
        ''' </summary>
        Friend ReadOnly Property house_32x32 As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property localizacion As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property lock As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property lock_open As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property modif As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        ''' <summary>
        ''' Each getter allocates a GDI+ bitmap, so code that swaps images often, such as once per
        ''' grid row, should dispose the ones it replaces or reuse one instance.
        ''' </summary>
        Friend ReadOnly Property orden_falta_asignar_mecanico As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property orden_falta_asignar_prod_stock As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property presupuesto_nuevo As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property presupuesto_parcial As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property presupuesto_total As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property tilde_negra As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        ''' <summary>
        ''' Like the others this is blank, so it draws nothing where assigned; since every property
        ''' returns Blanco, no image here differs from another by content.
        ''' </summary>
        Friend ReadOnly Property vacio As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        Friend ReadOnly Property vehiculo_auto As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

        ''' <summary>
        ''' This is the last of the images; a new one added here should call Blanco in its getter to
        ''' keep the same blank, caller-owned behaviour.
        ''' </summary>
        Friend ReadOnly Property vuelta_al_auto As Drawing.Bitmap
            Get
                Return Blanco()
            End Get
        End Property

    End Module

End Namespace
