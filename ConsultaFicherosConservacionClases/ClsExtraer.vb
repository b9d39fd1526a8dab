Imports System.IO.Compression

''' <summary>
''' Extrae el fichero de conservación (.zip) en la carpeta del proceso.
''' </summary>
Public Class ClsExtraer

    Public Shared Function Extraer(ByVal Fichero As String, ByVal Carpeta As String) As Boolean
        Try
            ZipFile.ExtractToDirectory(Fichero, Carpeta)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
