' Builds the checked invoices into an Excel workbook, e-mails their files, prints them through the
' GdPicture viewer, records opened files and runs the viewer's page, zoom, rotate and mouse-mode
' commands. Exportar and Imprimir switch the form into its search state first and must switch it
' back on every exit path; SinMarcar is the shared guard that does this when no invoice in
' LvFacturas is checked. Export reads invoice rows from the database, keyed by the checked archive
' numbers, then lays out a title, a header row, one row per invoice and a totals row. Viewer
' navigation keeps the current page number in GdViewer.Tag, and the other viewer commands read
' that value back.
Imports GdPicture9
Imports ConsultaFicherosConservacionClases
Imports AccesoDatos

Partial Public Class FrmExplorador
    Inherits Form

    ''' <summary>
    ''' Returns True only after the workbook is saved and opened; a cancelled save dialog, an empty
    ''' selection or any exception returns False, each with the search state switched off.
    ''' </summary>
    Private Function Exportar() As Boolean
        ' Declared outside the Try so the Catch block can close the reader if a later step throws.
        Dim dtrFacturas As SqlClient.SqlDataReader = Nothing

        Try
            'Cabecera Informe
            Dim Consulta As String = String.Empty
            Dim intFila As Integer = 0
            Dim intColumna As Integer = 0

            '' Estados
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            ' SinMarcar has already switched the search state off and shown the message, so
            ' leaving here returns the default False.
            If SinMarcar(ClsLg.V._Msg_MensajeExportar) Then Exit Function

            Excel = New ClsExcel

            'Obtenemos Nombre del Archivo
            Dialogo = New SaveFileDialog
            Dialogo.Filter = _translator.Traduce(ClsLg.V._Config_FiltroVentanaDialogoXlsx)
            Dialogo.ShowDialog()

            ' An empty FileName means the dialog was closed without choosing a file.
            If Not Len(Dialogo.FileName) > 0 Then
                EstadoInterfaz(EstadosInterfaz.BusquedaOff)
                Exit Function
            End If

            Consulta = _consulta_ExportarExcel

            ' The IN list is filled from the archive numbers of the checked LvFacturas items, so
            ' only selected invoices are read, ordered by archive number.
            Consulta = Consulta & " where f.NumArchivo in (" & GetListViewItemsCheckeados(LvFacturas) & ") "

            Consulta = Consulta & " ORDER BY  f.NumArchivo"

            dtrFacturas = AccesoDatos.EjecutaConsultaReader(Consulta)

            ''Cabecera
            Excel.SetMerge("B1", "Q1", _translator.Traduce(ClsLg.V._CampoInforme_Titulo), ClsExcel.Alineacion.Centro)
            ' Row 1 carries the title and row 2 the generation time, each merged across columns B
            ' to Q, which are columns 2 to 17.
            Excel.SetMerge("B2", "Q2", Now.ToString, ClsExcel.Alineacion.Derecha)
            Excel.SetWidthPorDefecto(1, 1)

            ''Cabecera Tabla
            intFila = 4
            ' Every column from 2 to 18 gets width 12 and headers go into columns 2 to 17; columns
            ' 4 and 8 are then widened to 40, and column 18 is left without a header.
            For intColumna = 2 To 18
                Excel.SetWidthPorDefecto(intColumna, 12)

                If intColumna = 2 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_NArchivo), True)
                If intColumna = 3 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_NFactura), True)
                If intColumna = 4 Then
                    Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_Entidad), True)
                    Excel.SetWidthPorDefecto(intColumna, 40)
                End If
                If intColumna = 5 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_CifNif), True)
                If intColumna = 6 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_TipodeFact), True)
                If intColumna = 7 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_FEmision), True)
                If intColumna = 8 Then
                    Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_Concepto), True)
                    Excel.SetWidthPorDefecto(intColumna, 40)
                End If

                If intColumna = 9 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_BaseImponible), True)
                If intColumna = 10 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_TipoIVA), True)
                If intColumna = 11 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_CuotaIVA), True)
                If intColumna = 12 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_TipoREq), True)
                If intColumna = 13 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_CuotaREQ), True)
                If intColumna = 14 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_ClaseIRPF), True)
                If intColumna = 15 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_TipoIRPF), True)
                If intColumna = 16 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_CuotaIRPF), True)
                If intColumna = 17 Then Excel.SetTexto(intFila, intColumna, _translator.Traduce(ClsLg.V._CampoInforme_Total), True)
            Next

            '' Cosumimos la consulta
            intFila = 4
            ' Each pass of the For Each moves the reader to its next row, so dtrFacturas(...)
            ' reads the current invoice; data rows start at row 5, just below the header in row 4.
            For Each itmResumen In dtrFacturas
                ' A row is written only when the reader reports columns, and intFila moves only
                ' for rows that are written.
                If dtrFacturas.FieldCount > 0 Then
                    intFila += 1
                    ' The leading apostrophe is Excel's text marker, so the archive number stays
                    ' text instead of being converted to a number.
                    Excel.SetTexto(intFila, 2, "'" & dtrFacturas("NumArchivo"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 2, ClsExcel.Alineacion.Izquierda)
                    Excel.SetTexto(intFila, 3, dtrFacturas("NumeroFactura"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 3, ClsExcel.Alineacion.Izquierda)
                    ' The entity name is cut to its first 25 characters.
                    Excel.SetTexto(intFila, 4, Mid(dtrFacturas("Entidad"), 1, 25), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 4, ClsExcel.Alineacion.Izquierda)
                    Excel.SetTexto(intFila, 5, dtrFacturas("Cif"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 5, ClsExcel.Alineacion.Izquierda)
                    Excel.SetTexto(intFila, 6, dtrFacturas("Tipo"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 6, ClsExcel.Alineacion.Centro)
                    ' FechaEmision is split as four, two and two characters, so an eight-character
                    ' value such as 12345678 is written as 1234/56/78; if the split throws, the
                    ' Catch writes the raw value instead.
                    Try
                        Dim Año = Mid(dtrFacturas("FechaEmision"), 1, 4)
                        Dim Mes = Mid(dtrFacturas("FechaEmision"), 5, 2)
                        Dim Dia = Mid(dtrFacturas("FechaEmision"), 7, 2)
                        Excel.SetTexto(intFila, 7, Año & "/" & Mes & "/" & Dia, , ClsExcel.Alineacion.General)
                    Catch ex As Exception
                        Excel.SetTexto(intFila, 7, dtrFacturas("FechaEmision"), , ClsExcel.Alineacion.General)
                    End Try

                    Excel.SetAlineacion(intFila, 7, ClsExcel.Alineacion.Izquierda)
                    Excel.SetTexto(intFila, 8, dtrFacturas("Concepto"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 8, ClsExcel.Alineacion.Izquierda)
                    ' The amount columns 9, 11, 12, 13, 15, 16 and 17 go through
                    ' ClsConversiones.FormatoMoneda before they are written; columns 10 and 14 are
                    ' written as read.
                    Excel.SetTexto(intFila, 9, ClsConversiones.FormatoMoneda(dtrFacturas("BaseImponible")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 9, ClsExcel.Alineacion.Derecha)
                    Excel.SetTexto(intFila, 10, dtrFacturas("TipoIva"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 10, ClsExcel.Alineacion.Derecha)
                    Excel.SetTexto(intFila, 11, ClsConversiones.FormatoMoneda(dtrFacturas("CuotaIVA")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 11, ClsExcel.Alineacion.Derecha)
                    Excel.SetTexto(intFila, 12, ClsConversiones.FormatoMoneda(dtrFacturas("TipoReq")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 12, ClsExcel.Alineacion.Derecha)
                    Excel.SetTexto(intFila, 13, ClsConversiones.FormatoMoneda(dtrFacturas("CuotaReq")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 13, ClsExcel.Alineacion.Derecha)
                    Excel.SetTexto(intFila, 14, dtrFacturas("ClaseIrpf"), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 14, ClsExcel.Alineacion.Izquierda)
                    Excel.SetTexto(intFila, 15, ClsConversiones.FormatoMoneda(dtrFacturas("TipoIrpf")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 15, ClsExcel.Alineacion.Izquierda)
                    Excel.SetTexto(intFila, 16, ClsConversiones.FormatoMoneda(dtrFacturas("CuotaIRPF")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 16, ClsExcel.Alineacion.Derecha)
                    Excel.SetTexto(intFila, 17, ClsConversiones.FormatoMoneda(dtrFacturas("Total")), , ClsExcel.Alineacion.General)
                    Excel.SetAlineacion(intFila, 17, ClsExcel.Alineacion.Derecha)

                End If
            Next
            '' Total
            intFila += 6
            ' The totals row is six rows below the last data row, or row 10 when no row was
            ' written; sums and highlighting go only into columns 9, 11, 13, 16 and 17.
            Excel.FormatoExcelSuma(9, intFila)
            Excel.SetResaltar(9, intFila)
            Excel.FormatoExcelSuma(11, intFila)
            Excel.SetResaltar(11, intFila)
            Excel.FormatoExcelSuma(13, intFila)
            Excel.SetResaltar(13, intFila)
            Excel.FormatoExcelSuma(16, intFila)
            Excel.SetResaltar(16, intFila)
            Excel.FormatoExcelSuma(17, intFila)
            Excel.SetResaltar(17, intFila)

            ' Each range call passes one column twice, with 1 and the totals row as its other
            ' bounds; columns 10 and 12 are given percentage format and the others number format.
            Excel.FormatoExcelRango(17, 1, 17, intFila, ClsExcel.TipoFormato.Numero)
            Excel.FormatoExcelRango(16, 1, 16, intFila, ClsExcel.TipoFormato.Numero)
            Excel.FormatoExcelRango(11, 1, 11, intFila, ClsExcel.TipoFormato.Numero)
            Excel.FormatoExcelRango(13, 1, 13, intFila, ClsExcel.TipoFormato.Numero)
            Excel.FormatoExcelRango(12, 1, 12, intFila, ClsExcel.TipoFormato.Porcentaje)
            Excel.FormatoExcelRango(10, 1, 10, intFila, ClsExcel.TipoFormato.Porcentaje)
            Excel.FormatoExcelRango(9, 1, 9, intFila, ClsExcel.TipoFormato.Numero)
            ''''Fin del Estado

            dtrFacturas.Close()

            '' Guardamos
            Excel.AgregarPropiedades()

            ' The workbook is opened only after a successful save; a failed save throws, so the
            ' Catch returns False.
            If Excel.Guardar(Dialogo.FileName) Then
                Excel.Abrir(Dialogo.FileName)
            Else
                Throw New Exception("No se ha posido Generar el fichero Satisfactoriamente")
            End If

            dtrFacturas = Nothing
            Excel = Nothing

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            Return True
        Catch ex As Exception
            ' Closes the reader when the failure came after the query, so its connection does not
            ' stay held.
            If dtrFacturas IsNot Nothing Then dtrFacturas.Close()
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when an exception occurs; finding no file to attach shows a message and
    ''' still returns True.
    ''' </summary>
    Private Function EnviarAdjuntosMail() As Boolean
        Try
            Dim objMail As ClsMailOutlook
            Dim lstMailSend As List(Of String)
            Dim enviar As Boolean = False
            Dim intRow As Integer
            Dim Fichero As String = String.Empty


            Dim lstAdjuntos As New List(Of String)


            ' Column 10 of each checked invoice row is read as a file path, and only paths that
            ' exist on disk are attached.
            If LvFacturas.Items.Count > 0 Then
                For intRow = 0 To LvFacturas.Items.Count - 1
                    If LvFacturas.Items(intRow).Checked Then
                        Fichero = LvFacturas.Items(intRow).SubItems(10).Text
                        If IO.File.Exists(Fichero) Then
                            lstAdjuntos.Add(Fichero)
                            enviar = True
                        End If
                    End If
                Next
            End If

            ' LvAdjuntos keeps its path in column 2; its checked, existing files join the same
            ' attachment list, and no duplicate check is made.
            If LvAdjuntos.Items.Count > 0 Then
                For intRow = 0 To LvAdjuntos.Items.Count - 1
                    If LvAdjuntos.Items(intRow).Checked Then

                        Fichero = LvAdjuntos.Items(intRow).SubItems(2).Text
                        If IO.File.Exists(Fichero) Then
                            lstAdjuntos.Add(Fichero)
                            enviar = True
                        End If
                    End If
                Next
            End If

            ' The mail is built only when at least one file was found; the recipient list holds a
            ' single translated string.
            If enviar Then
                objMail = New ClsMailOutlook
                lstMailSend = New List(Of String) From {
                    _translator.Traduce(ClsLg.V._Msg_EnvioMail_Destinatario)
                }
                ' The subject is the translated subject text followed by a space and the current
                ' date and time as CStr renders them.
                objMail.EnviarEmail(lstAdjuntos, lstMailSend, _translator.Traduce(ClsLg.V._Msg_EnvioMail_Asunto) & Space(1) & CStr(Now), _translator.Traduce(ClsLg.V._Msg_EnvioMail_Mensaje), True)
            Else
                MsgBox(_translator.Traduce(ClsLg.V._Msg_EnvioMail_RequiereFicherosAjuntos), vbInformation)
            End If

            objMail = Nothing
            lstMailSend = Nothing
            lstAdjuntos = Nothing

            Return True

        Catch ex As Exception

            Return False

        End Try
    End Function

    ''' <summary>
    ''' With no invoice checked, ends the search state and tells the user to check some.
    ''' </summary>
    Private Function SinMarcar(ByVal Mensaje As ClsLg.V) As Boolean
        ' Leaves the search state alone when something is checked, because the caller still owns
        ' it.
        If LvFacturas.CheckedItems.Count > 0 Then Return False
        EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        MsgBox(_translator.Traduce(Mensaje), MsgBoxStyle.Information)
        Return True
    End Function

    ''' <summary>
    ''' Sends each checked invoice's document to print through the viewer and lists the result of
    ''' each in the result window. The viewer prints only the PDF documents it can display.
    ''' </summary>
    Private Sub Imprimir()
        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)
            ' The search state is switched on before this check because SinMarcar switches it off
            ' on its own exit path.
            If SinMarcar(ClsLg.V._Msg_MensajeImprimir) Then Exit Sub

            Dim Resultado As New System.Text.StringBuilder
            For Each Item As ListViewItem In LvFacturas.CheckedItems
                Dim Documento As String = Item.SubItems(10).Text
                Mensaje(_translator.Traduce(ClsLg.V._Msg_Imp_Imprimiendo), IO.Path.GetFileName(Documento))
                Resultado.AppendLine(Space(3) & "* " & _translator.Traduce(ClsLg.V._Msg_Imp_Documento) & ": " & IO.Path.GetFileName(Documento))
                ' The license number is set again on each pass, before the viewer loads that
                ' item's file.
                GdViewer.SetLicenseNumber(_Config_LicenciaGdViewer)
                ' AndAlso stops at the first failed step: non-PDF files are never loaded, and a
                ' file is printed only if it displayed. GetExtension keeps the leading dot and the
                ' value is lowercased, so the configured extension must have the same form to
                ' match.
                If IO.Path.GetExtension(Documento).ToLower = _Config_ExtensionPDF AndAlso
                   GdViewer.DisplayFromFile(Documento) = GdPictureStatus.OK AndAlso GdViewer.Print() = GdPictureStatus.OK Then
                    Resultado.AppendLine(Space(5) & _translator.Traduce(ClsLg.V._Msg_Imp_Enviado))
                Else
                    Resultado.AppendLine(Space(5) & _translator.Traduce(ClsLg.V._Msg_Imp_NoSePuedeImprimir))
                End If
            Next
            ' The finishing line is added after a blank line, so an empty result never reaches
            ' this point because SinMarcar exits first.
            Resultado.AppendLine().AppendLine(Space(3) & _translator.Traduce(ClsLg.V._Msg_Imp_FinalizadoProceso))

            Dim FrmMensaje As New VentanaMensajes With {
                .Titulo = _translator.Traduce(ClsLg.V._Msg_Imp_ResultadoImpresion),
                .Mensaje = vbCrLf & Resultado.ToString,
                .BotonEtiqueta = _translator.Traduce(ClsLg.V._Msg_Ventana_BotonCerrar)
            }
            FrmMensaje.ShowDialog()

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch ex As Exception
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            ' Errors are logged rather than shown, and the search state is restored first.
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Row layout: the file name is the item text, subitem 1 is RutaProceso and subitem 2 is
    ''' Identificador.
    ''' </summary>
    Private Sub AgregarFicheroAbierto(ByVal FicheroNombre As String, ByVal RutaProceso As String, ByVal Identificador As String)
        Dim ItmList As ListViewItem

        ItmList = New ListViewItem(FicheroNombre)
        ItmList.SubItems.Add(RutaProceso)
        ItmList.SubItems.Add(Identificador)

        LvFicherosAbiertos.Items.Add(ItmList)
    End Sub

    ''' <summary>
    ''' GdViewer.Tag holds the current page number, and a value of 0 blocks the commands that check
    ''' it; CLng turns an unset Tag (Nothing) into 0, so those commands do nothing until the first
    ''' navigation sets the Tag.
    ''' </summary>
    Private Sub GdViewerAccion(ByVal Funcion As FuncionesGdViewer)
        ' Every command first clears _intZoom; only Area leaves it at 1.
        _intZoom = 0
        Select Case Funcion
            Case FuncionesGdViewer.Puntero
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.MouseMode = ViewerMouseMode.MouseModeDefault
                End If
            Case FuncionesGdViewer.ZoomIn
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.ZoomIN()
                End If
            Case FuncionesGdViewer.ZoomOut
                ' ZoomOut is the only zoom command that does not check the page number.
                GdViewer.ZoomOUT()
            ' Page navigation checks that the viewer container is visible rather than checking the
            ' Tag, so Primera also starts the page counter at 1.
            Case FuncionesGdViewer.Primera
                If ContGdViewer.Visible Then
                With GdViewer
                    .Tag = 1
                    .DisplayFirstPage()
                    BotonesPDF(BtnPrimera, BtnAnterior, BtnSiguiente, BtnUlt, GdViewer.Tag, GdViewer.PageCount)
                End With
            End If
            Case FuncionesGdViewer.Anterior
                If ContGdViewer.Visible Then
                With GdViewer
                    ' Moves back only above page 1; for example, on page 3 of 5 the Tag becomes 2,
                    ' page 2 is shown and BotonesPDF receives 2 and 5. On page 1 the buttons are
                    ' not refreshed.
                    If CLng(GdViewer.Tag) > 1 Then
                        With GdViewer
                            .Tag = GdViewer.CurrentPage - 1
                            .DisplayPreviousPage()
                        End With
                        BotonesPDF(BtnPrimera, BtnAnterior, BtnSiguiente, BtnUlt, GdViewer.Tag, GdViewer.PageCount)
                    End If
                End With
            End If
            Case FuncionesGdViewer.Siguiente
                If ContGdViewer.Visible Then
                With GdViewer
                    ' Next and Last refresh the buttons even when already on the last page, unlike
                    ' Anterior.
                    If CLng(GdViewer.Tag) < GdViewer.PageCount Then
                        With GdViewer
                            .Tag = GdViewer.CurrentPage + 1
                            .DisplayNextPage()
                        End With
                    End If
                    BotonesPDF(BtnPrimera, BtnAnterior, BtnSiguiente, BtnUlt, GdViewer.Tag, GdViewer.PageCount)
                End With
            End If
            Case FuncionesGdViewer.Ultima
                If ContGdViewer.Visible Then
                With GdViewer
                    If CLng(GdViewer.Tag) < GdViewer.PageCount Then
                        With GdViewer
                            .Tag = GdViewer.PageCount
                            .DisplayLastPage()
                        End With
                    End If
                    BotonesPDF(BtnPrimera, BtnAnterior, BtnSiguiente, BtnUlt, GdViewer.Tag, GdViewer.PageCount)
                End With
            End If
            ' SetZoomFitViewer and Total run the same call.
            Case FuncionesGdViewer.SetZoomFitViewer
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.SetZoomFitViewer()
                End If
            Case FuncionesGdViewer.Total
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.SetZoomFitViewer()
                End If
            Case FuncionesGdViewer.Alto
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.SetZoomHeightViewer()
                End If
            Case FuncionesGdViewer.Ancho
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.SetZoomWidthViewer()
                End If
            ' Girar turns the page by 180 degrees, RotarDerecha by 90 clockwise and RotarIzquierda
            ' by 270, which is 90 counter-clockwise.
            Case FuncionesGdViewer.Girar
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.Rotate(Drawing.RotateFlipType.Rotate180FlipNone)
                End If
            Case FuncionesGdViewer.RotarDerecha
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.Rotate(Drawing.RotateFlipType.Rotate90FlipNone)
                End If
            Case FuncionesGdViewer.RotarIzquierda
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.Rotate(Drawing.RotateFlipType.Rotate270FlipNone)
                End If
            Case FuncionesGdViewer.Mano
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.MouseMode = ViewerMouseMode.MouseModePan
                    GdViewer.Redraw()
                    _intZoom = 0
                End If
            ' Area selection is the only mode that sets _intZoom to 1; Mano, Menos and Max set it
            ' back to 0.
            Case FuncionesGdViewer.Area
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.MouseMode = ViewerMouseMode.MouseModeAreaSelection
                    GdViewer.ZoomRect()
                    _intZoom = 1
                End If
            Case FuncionesGdViewer.Menos
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.MouseMode = ViewerMouseMode.MouseModeDefault
                    _intZoom = 0
                    GdViewer.ZoomOUT()
                End If
            Case FuncionesGdViewer.Max
                If CLng(GdViewer.Tag) <> 0 Then
                    GdViewer.MouseMode = ViewerMouseMode.MouseModeDefault
                    _intZoom = 0
                    GdViewer.ZoomIN()
                End If
        End Select
    End Sub

End Class
