' Holds currency fields for one archive number; Reset clears them but keeps NumArchivo, and
' NormalizarMoneda cleans the currency text.
Option Strict On

Public Class ClsMoneda

#Region "Constantes"

    Private Const Coma As String = ","

#End Region

#Region "Propiedades"

    Public NumArchivo As String
    Public Moneda As String
    Public ImporteOriginal As Decimal
    Public Cambio As Decimal
    Public FechaCambio As Date


#End Region


    Public Sub New()
        NumArchivo = Nothing
        Moneda = String.Empty
        ' Nothing here means zero for the Decimal fields and the minimum Date value for
        ' FechaCambio.
        ImporteOriginal = Nothing
        Cambio = Nothing
        FechaCambio = Nothing
    End Sub

    Public Sub Reset()
        Moneda = String.Empty
        ImporteOriginal = Nothing
        Cambio = Nothing
        FechaCambio = Nothing
    End Sub

    ''' <summary>
    ''' Passes the text through ClsConversiones.CadenaToSQL, then removes every comma; any exception
    ''' leaves Moneda empty.
    ''' </summary>
    Public Sub NormalizarMoneda()
        Try
            Moneda = ConsultaFicherosConservacionClases.ClsConversiones.CadenaToSQL(Moneda)
            Moneda = Moneda.Replace(Coma, String.Empty)
        Catch ex As Exception
            Moneda = String.Empty
        End Try
    End Sub


End Class
