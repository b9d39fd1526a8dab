Imports System.IO

''' <summary>
''' Copia un fichero de la red (ruta con // o \\) a su copia local de trabajo.
''' </summary>
Public Class ClsDescargarFichero

    ''' <summary>
    ''' Errors reach the caller.
    ''' </summary>
    Public Shared Sub DescargarFichero(ByVal Origen As String, ByVal Destino As String)
        File.Copy(Origen, Destino, True)
    End Sub

End Class
