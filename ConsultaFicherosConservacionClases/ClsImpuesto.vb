Imports AccesoDatos

''' <summary>
''' Clase para almacenar los datos de los impuestos de las facturas con el objetivo de calcular los totales
''' </summary>
Public Class ClsImpuesto

    Private Const Coma As String = ","
    Public NumArchivo As String = Nothing
    Public EmisorImp As String = Nothing
    ''' <summary>
    ''' Nothing on these Decimal and Boolean fields means zero and False, not a missing value.
    ''' </summary>
    Public BaseImp As Decimal = Nothing
    Public TipoImp As Decimal = Nothing
    Public Recargo As Boolean = Nothing
    Public CtaIva As Decimal = Nothing
    Public TipoRec As Decimal = Nothing
    Public CuotaReq As Decimal = Nothing
    Public baseImponible As Decimal = Nothing

    ''' <summary>
    ''' Funció per a normalitzar les dades dels rebuts que contenen dades que pugen produir conflictes en las 
    ''' Migracio
    ''' </summary>
    Public Sub NormalizarImpuesto()

        Try

            EmisorImp = ClsConversiones.CadenaToSQL(EmisorImp)
            EmisorImp = EmisorImp.Replace(Coma, String.Empty)
        Catch ex As Exception

            EmisorImp = String.Empty
        End Try

        ' With no surcharge, or with a quota of zero or below, both surcharge fields are set
        ' to zero.
        If Recargo = False Or CuotaReq <= 0 Then

            CuotaReq = Nothing
            TipoRec = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Vacia los datos de las facturas
    ''' </summary>
    Public Sub Reset()
        ' Only these five fields are cleared. NumArchivo, TipoRec, CuotaReq and baseImponible
        ' keep their values.
        EmisorImp = String.Empty
        CtaIva = Nothing
        BaseImp = Nothing
        TipoImp = Nothing
        Recargo = Nothing
    End Sub
End Class
