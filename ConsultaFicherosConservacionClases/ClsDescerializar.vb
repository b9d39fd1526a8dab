Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Lee el LibroRegistro.xml de un fichero de conservación.
''' </summary>
Public Class ClsDescerializar

    ''' <summary>
    ''' Reads the file into the caller's variable. Any failure returns False and leaves it as it was.
    ''' </summary>
    Public Shared Function DeserializarFichero(ByRef Facturas As Facturas, ByVal Ruta As String) As Boolean
        Try
            Using lector As New StreamReader(Ruta)
                Facturas = CType(New XmlSerializer(GetType(Facturas)).Deserialize(lector), Facturas)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
