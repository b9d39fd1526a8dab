Imports System.IO

''' <summary>
''' Crea y recuerda las carpetas de trabajo de cada fichero abierto, para borrarlas al quitar el
''' fichero o al cerrar la aplicación.
''' </summary>
Public Class ClsDirectorios

    Private ReadOnly _Directorios As New List(Of String)

    Public Function AgregarDirectorioTrabajo(ByVal Ruta As String) As Boolean
        Try
            Directory.CreateDirectory(Ruta)
            If Not _Directorios.Contains(Ruta) Then _Directorios.Add(Ruta)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub BorrarDirectorioTrabajo(ByVal Ruta As String)
        If Directory.Exists(Ruta) Then Directory.Delete(Ruta, True)
        _Directorios.Remove(Ruta)
    End Sub

    Public Sub BorrarDirectoriosTrabajo()
        For Each Ruta As String In _Directorios.ToList()
            BorrarDirectorioTrabajo(Ruta)
        Next
    End Sub

End Class
