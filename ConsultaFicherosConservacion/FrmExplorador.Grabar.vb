Imports System.IO
Imports ConsultaFicherosConservacionClases

Partial Public Class FrmExplorador
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Manda una lista de facturas a copiar
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GrabarFacturasAdjuntos() As Boolean
        Dim Result As Boolean = False
        Try


            Dim ConfDirectorioFacturasCopiar As FolderBrowserDialog
            Dim CopiadoCorrectoFacturas As Boolean = False
            Dim CopiadoCorrectoAdjuntos As Boolean = False


            ' Every exit path, including the Catch, must restore BusquedaOff so the interface is
            ' not left in search mode.
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            Dim EstadoDialogo As DialogResult

            If SinMarcar(ClsLg.V._Msg_MensajeGrabar) Then
                Return False


            Else

                ConfDirectorioFacturasCopiar = New FolderBrowserDialog

                EstadoDialogo = ConfDirectorioFacturasCopiar.ShowDialog
                ' Cancelling the dialog returns False without showing a message.
                If EstadoDialogo = DialogResult.OK Then
                    ' Both lists copy into the same chosen folder by file name only. Column 10
                    ' holds the invoice path and column 2 the attachment path; a repeated name
                    ' causes an overwrite prompt.
                    If CopiarRutaListviewDirectorio(ConfDirectorioFacturasCopiar, LvFacturas, 10) Then CopiadoCorrectoFacturas = True

                    If CopiarRutaListviewDirectorio(ConfDirectorioFacturasCopiar, LvAdjuntos, 2) Then CopiadoCorrectoAdjuntos = True


                    ' A True result only means no exception was thrown. Missing sources and
                    ' declined overwrites still count as success, so the success message can
                    ' appear when nothing was copied.
                    If (CopiadoCorrectoFacturas And CopiadoCorrectoAdjuntos) Then
                        MsgBox(_translator.Traduce(ClsLg.V._Msg_ExportacionExportados), MsgBoxStyle.Information)
                    Else
                        MsgBox(_translator.Traduce(ClsLg.V._Msg_NotExportacionExportados), MsgBoxStyle.Information)
                    End If


                    ConfDirectorioFacturasCopiar = Nothing

                    EstadoInterfaz(EstadosInterfaz.BusquedaOff)
                    Return True
                Else
                    EstadoInterfaz(EstadosInterfaz.BusquedaOff)
                    Return False
                End If


            End If

        Catch ex As Exception
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            MsgBox(ex.Message, MsgBoxStyle.Information) 'Genero cuadro de error
            Result = False
        End Try
        ' Only reached through the Catch, so this is always False.
        Return Result
    End Function


    ''' <summary>
    ''' copia el contenido de una listview a una ruta de directorios
    ''' </summary>
    ''' <param name="Guardar">El FolderBrowserDialog con el directorio destino destino </param>
    ''' <param name="objeto">Lista de Ficheros a Copiar </param>
    ''' <param name="indiceDeRuta"></param>
    ''' <returns></returns>
    ''' <remarks>La listvie puede ser el LVAdjunto o el LVFacturas ya que copia en los directorios seleccionados</remarks>
    Private Function CopiarRutaListviewDirectorio(Guardar As FolderBrowserDialog, objeto As ListView, indiceDeRuta As Integer) As Boolean
        Try


            Dim RutaOrigen As String = Nothing
            Dim RutaDestino As String = Nothing
            Dim nombreFichero As String = Nothing

            Dim ficherosListView As ListView.CheckedListViewItemCollection = objeto.CheckedItems

            For Each item As ListViewItem In ficherosListView

                ' If an item has fewer sub-items than indiceDeRuta, this throws and the whole list
                ' reports False.
                RutaOrigen = item.SubItems(indiceDeRuta).Text
                nombreFichero = Path.GetFileName(RutaOrigen) 'Obtengo el nombre del fichero a copiar
                RutaDestino = Path.Combine(Guardar.SelectedPath, nombreFichero) 'compruebo si existe en el equipo de destino

                ' A source file that no longer exists is skipped without any notice.
                If File.Exists(RutaOrigen) Then 'compruebo si el fichero origen existe 
                    If File.Exists(RutaDestino) Then 'compruebo si existe el fichero en el destino para pregutar si sobreescribir
                        ' Answering No keeps the existing destination file and moves on to the
                        ' next item.
                        If MsgBox(_translator.Traduce(ClsLg.V._Msg_FicheroExisteDestino) & vbCrLf & RutaOrigen, MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            File.Copy(RutaOrigen, RutaDestino, True)
                        End If
                    Else
                        File.Copy(RutaOrigen, RutaDestino, True)
                    End If
                End If
            Next

            Return True


        Catch ex As Exception
            ' Any exception stops the loop. Files copied before it stay in the destination.
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Copia el fichero en la ruta del directorio de trabajo
    ''' </summary>
    ''' <param name="RutaFichero">ruta de origen del fichero</param>
    Private Function CopiarAlDirectorioTrabajo(RutaFichero As String)
        Try
            Dim nombreFichero As String
            nombreFichero = Path.GetFileName(RutaFichero)
            FileCopy(RutaFichero, Path.Combine(CStr(_DirectorioTemp), nombreFichero))
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
