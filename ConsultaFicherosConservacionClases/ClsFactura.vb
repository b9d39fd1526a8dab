' Holds one invoice's data as public fields and cleans its text fields. A caller fills the fields,
' calls NormalizarFactura to pass seven text fields through ClsConversiones.CadenaToSQL and strip
' their commas, and calls Reset to clear the instance before it is filled again.
Imports AccesoDatos

''' <summary>
''' Clase que se utiliza guardar las Facturas de la lista XML
''' </summary>
Public Class ClsFactura

    ''' <summary>
    ''' Every comma is removed from the normalized fields. For example, "Norte, Sur" ends as "Norte
    ''' Sur" if CadenaToSQL leaves the rest unchanged.
    ''' </summary>
    Private Const Coma As String = ","

    Public Contador As Long = 0
    Public Emisor As String = Nothing
    Public Cif As String = Nothing
    Public NumArchivo As String = Nothing
    Public ClaseIrpf As String = Nothing
    Public TipoIRPF As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a Decimal gives 0, so CuotaIrpf and ImporteTotal start at zero and are
    ''' reset to zero, never to an empty value.
    ''' </summary>
    Public CuotaIrpf As Decimal = Nothing
    Public FechaEmision As Long = 0
    Public FechaRecepcion As Long = 0
    Public ImporteTotal As Decimal = Nothing
    Public NumeroFactura As String = Nothing
    Public Fichero As String = Nothing
    Public Adjuntos As String = Nothing
    Public NombreAdjuntos As String = Nothing
    Public Entidad As String = Nothing
    Public Tipo As String = Nothing
    Public Concepto As String = Nothing
    Public IdFactura As String = Nothing
    Public RutaProceso As String = Nothing

    ''' <summary>
    ''' Vacia los datos de la facturas
    ''' </summary>
    Public Sub Reset()

        ' Every field except Contador returns to its initial value; Contador keeps its value
        ' across resets.
        Emisor = Nothing
        Cif = Nothing
        IdFactura = Nothing
        ClaseIrpf = Nothing
        TipoIRPF = Nothing
        CuotaIrpf = Nothing
        FechaEmision = 0
        FechaRecepcion = 0
        ImporteTotal = Nothing
        NumeroFactura = Nothing
        Fichero = Nothing
        Adjuntos = Nothing
        NombreAdjuntos = Nothing
        Entidad = Nothing
        Tipo = Nothing
        Concepto = Nothing
        NumArchivo = Nothing
        RutaProceso = Nothing

    End Sub

    ''' <summary>
    ''' Function que normaliza los datos de la factura
    ''' </summary>
    Public Sub NormalizarFactura()

        ' Each field has its own Try block, so a failure in one field blanks only that field and
        ' the rest are still processed. A failure can be a Nothing value reaching Replace. Cif,
        ' IdFactura, NumeroFactura, NumArchivo and Tipo are not touched by this method.
        Try

            RutaProceso = ClsConversiones.CadenaToSQL(RutaProceso)
            RutaProceso = RutaProceso.Replace(Coma, String.Empty)
        Catch ex As Exception

            ' On any exception the field becomes an empty string instead of keeping its old value.
            ' After this method none of these seven fields is Nothing.
            RutaProceso = String.Empty
        End Try

        Try

            Concepto = ClsConversiones.CadenaToSQL(Concepto)
            Concepto = Concepto.Replace(Coma, String.Empty)
        Catch ex As Exception

            Concepto = String.Empty
        End Try

        Try

            Entidad = ClsConversiones.CadenaToSQL(Entidad)
            Entidad = Entidad.Replace(Coma, String.Empty)
        Catch ex As Exception

            Entidad = String.Empty
        End Try

        Try

            NombreAdjuntos = ClsConversiones.CadenaToSQL(NombreAdjuntos)
            NombreAdjuntos = NombreAdjuntos.Replace(Coma, String.Empty)
        Catch ex As Exception

            NombreAdjuntos = String.Empty
        End Try

        Try

            Adjuntos = ClsConversiones.CadenaToSQL(Adjuntos)
            Adjuntos = Adjuntos.Replace(Coma, String.Empty)
        Catch ex As Exception

            Adjuntos = String.Empty
        End Try

        Try

            Fichero = ClsConversiones.CadenaToSQL(Fichero)
            Fichero = Fichero.Replace(Coma, String.Empty)
        Catch ex As Exception

            Fichero = String.Empty
        End Try

        Try

            Emisor = ClsConversiones.CadenaToSQL(Emisor)
            Emisor = Emisor.Replace(Coma, String.Empty)
        Catch ex As Exception

            Emisor = String.Empty
        End Try
    End Sub
End Class
