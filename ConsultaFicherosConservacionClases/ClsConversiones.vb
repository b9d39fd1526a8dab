Imports System.Globalization

''' <summary>
''' Conversiones de los valores de la aplicación a texto SQL y a los formatos de salida.
''' </summary>
Public Class ClsConversiones

    Public Enum SalidaFecha
        FechaDb
    End Enum

    ''' <summary>
    ''' Makes a text safe inside a '...' SQL literal. The apostrophe is replaced, not doubled, so
    ''' the call can run twice on the same value (stored values and searched text both pass
    ''' through it) and still give the same text. Nothing stays Nothing.
    ''' </summary>
    Public Shared Function CadenaToSQL(ByVal valor As String) As String
        If valor Is Nothing Then Return Nothing
        Return valor.Replace("'", "´")
    End Function

    ''' <summary>
    ''' A number, or the text of a box in the current culture, as SQL number text with a dot.
    ''' </summary>
    Public Shared Function DecimalesToSQL(ByVal valor As Object) As String
        Return Convert.ToDecimal(valor, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A date text in the current culture as the yyyyMMdd number that Facturas stores.
    ''' </summary>
    Public Shared Function FormatoFecha(ByVal valor As String, ByVal salida As SalidaFecha) As String
        Return Date.Parse(valor, CultureInfo.CurrentCulture).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The amount rounded to two decimals as a number; an empty or null value gives 0.
    ''' </summary>
    Public Shared Function FormatoMoneda(ByVal valor As Object) As Decimal
        If valor Is Nothing OrElse IsDBNull(valor) OrElse Trim(CStr(valor)) = "" Then Return 0
        Return Math.Round(Convert.ToDecimal(valor, CultureInfo.CurrentCulture), 2)
    End Function

End Class
