' The program's button images are missing art: each is a blank placeholder bitmap.
Namespace My.Resources

    Friend Module Resources

        Private Function Vacia() As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(16, 16)
        End Function

        Friend ReadOnly Property tick As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property tick1 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property tick2 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property nuevo As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property PuntosOn As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property limpiar As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property buscar As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property firmita As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property excel As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property imprimir1 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property enviar As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property guardar1 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l1 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l2 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l3 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l4 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l5 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l6_2 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l7_2 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l8 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l9 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l10 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property l11 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property EsteSiguienteOn As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property boton_derecha As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property boton_izq As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property AnteriorOn As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property Visualizar_Factura1 As System.Drawing.Bitmap = Vacia()
        Friend ReadOnly Property basurita As System.Drawing.Bitmap = Vacia()

    End Module

End Namespace
