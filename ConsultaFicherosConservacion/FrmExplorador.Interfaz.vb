' Drives the explorer form's visible state and the actions behind its main buttons: opening
' archive files, searching invoices, clearing the search filters, removing loaded files and bulk
' checking or unchecking list rows. EstadoInterfaz is the hub: most actions call it with
' BusquedaOn before working and BusquedaOff afterwards, so the buttons and options tab are
' disabled and _buscar is set while work runs. AccionesInterfaz routes button clicks by control
' name. NuevoProceso resets the filters, the combo contents, the list headers and the database
' tables, and it runs when the form is initialised. Errors are caught in each method and sent to
' ClsLog.Notificacion rather than rethrown.
Imports ConsultaFicherosConservacionClases
Imports System.Text
Imports System.IO

Partial Public Class FrmExplorador
    Inherits Form

#Region "Metodos DbSetup e Interfaz de Usuario"

    ''' <summary>
    ''' Applies one of four interface states and recalculates the not-found page path each time.
    ''' Inicializar runs NuevoProceso, which calls back here with BusquedaOn and BusquedaOff, but
    ''' never with Inicializar, so the calls do not loop. Whatever the state, ContListadoOpc is
    ''' shown only while LvFacturas has rows.
    ''' </summary>
    Public Sub EstadoInterfaz(Estado As EstadosInterfaz)
        Try
            'DoEvents
            Application.DoEvents()

            ' The not-found file path is rebuilt from the run directory and the configured name on
            ' every state change, so it always follows the current values of those two fields.
            _Fichero404 = Path.Combine(_DirectorioEjecucion, _Config_FicheroNoEncontrado)

            WebBrowser1.ScriptErrorsSuppressed = False

            Select Case Estado
                Case EstadosInterfaz.Inicializar
                    Cursor.Current = Cursors.WaitCursor

                    NuevoProceso()

                    _buscar = False

                Case EstadosInterfaz.Activo

                    ' Activo is the resting layout: viewer containers fill their area, the header
                    ' panel shows while the second split panel collapses, list formats are
                    ' reapplied, and both viewer containers start hidden.
                    Cursor.Current = Cursors.Default

                    'Establecemos como tamaño de los controles en DOCK FILL
                    ContGdViewer.Dock = DockStyle.Fill
                    ContWbViewer.Dock = DockStyle.Fill

                    'Sacamos de la cabecera la barra de opciones
                    SplitContainer1.Panel1Collapsed = False
                    SplitContainer1.Panel2Collapsed = True

                    ListViewFormato(LvFicherosAbiertos, TipoListView.Fichero)
                    ListViewFormato(LvFacturas, TipoListView.Factura)
                    ListViewFormato(LvAdjuntos, TipoListView.Adjuntos)

                    ContGdViewer.Visible = False
                    ContWbViewer.Visible = False

                    GdViewer.Visible = True

                    PanelesVisible(True)

                    _buscar = False

                Case EstadosInterfaz.BusquedaOn
                    ' Entering a search clears the progress bar first. Controls that could start
                    ' another action are then disabled until BusquedaOff turns them back on.
                    BarraProgreso(0, 0, 0, "", "", "")

                    Cursor.Current = Cursors.WaitCursor

                    tabOpciones.Enabled = False
                    btnBuscarFacturas.Enabled = False
                    BtnQuitarSeleccion.Enabled = False

                    _buscar = True

                Case EstadosInterfaz.BusquedaOff
                    Cursor.Current = Cursors.Default

                    BarraProgreso(0, 0, 0, "", "", "")

                    tabOpciones.Enabled = True
                    btnBuscarFacturas.Enabled = True
                    BtnQuitarSeleccion.Enabled = True

                    _buscar = False
            End Select

            If LvFacturas.Items.Count > 0 Then
                ContListadoOpc.Visible = True

            Else
                ContListadoOpc.Visible = False
            End If

        Catch Ex As Exception
            ' A failure while changing state still clears _buscar, so the form is not left marked
            ' as busy.
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message)

            _buscar = False
        End Try
    End Sub

    Private Sub PanelesVisible(ByVal Visible As Boolean)
        tabOpciones.Visible = Visible
        tabResultados.Visible = Visible
    End Sub

    ''' <summary>
    ''' A single handler serves several buttons and picks the action by the sender's Name, so
    ''' renaming a button in the designer silently stops its case from matching. After the action it
    ''' applies BusquedaOff and then Activo, so the controls are enabled again and the resting
    ''' layout is restored.
    ''' </summary>
    Public Sub AccionesInterfaz(sender As Object, e As EventArgs) _
        Handles btnAbrirFicheros.Click, btnLimpiarCamposBusqueda.Click, btnBuscarFacturas.Click, BtnNuevo.Click
        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            ' DirectCast throws if the sender is not a Button; that exception lands in the Catch
            ' below.
            Dim b = DirectCast(sender, Button)
            Select Case b.Name
                Case "BtnNuevo"
                    NuevoProceso()
                Case "btnAbrirFicheros"
                    AbrirFicheros()
                Case "btnBuscarFacturas"
                    BuscarFacturas()
                Case "btnLimpiarCamposBusqueda"
                    LimpiarCamposBusqueda()
                Case "BtnQuitarSeleccion"
                    QuitarSeleccion()
            End Select

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            EstadoInterfaz(EstadosInterfaz.Activo)

        Catch Ex As Exception
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to a fresh session. Labels are translated, the combo item lists and filter
    ''' texts are emptied before CargarCombos refills them, list headers and formats are rebuilt,
    ''' and the working tables are cleared, dropped where needed and recreated so later loads and
    ''' searches have tables to use.
    ''' </summary>
    Private Sub NuevoProceso()
        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            'Limpiamos la tabla de facturas y establecemos el fichero de base de datos
            ClsLog.Notificacion(_translator.Traduce(ClsLg.V._texto_btnLimpiar))

            'Cargamos las etiquetas que por defecto vienen en castellano y que tenemos que traducir
            'Lo hacemos desde un modulo global de etiquetas
            CargarEtiquetas()

            'Si estamos con las cajas con valores, reseteamos el valor
            ResetCombosBusqueda()
            ' ResetCombosBusqueda has just emptied the item lists, so CargarCombos further down
            ' must run after these resets or its new items would be wiped.
            ResetCamposBusqueda()

            LimpiarCamposBusqueda()

            'Cargamos los combos con los resultados
            CargarCombos()

            'Ponemos los listview de proveedores e impuestos como list 
            lvwProveedores.View = View.List
            lvwImpuestos.View = View.List

            'Damos formato a los listview que contienen la informacion

            'ListView que contiene los archivos abiertos abiertos
            ListviewCabecera(LvFicherosAbiertos, TipoListView.Fichero)

            'ListView que contiene los resultados en formato de lista
            ListviewCabecera(LvFacturas, TipoListView.Factura)

            'ListView que contiene los archivos abiertos abiertos
            ListViewFormato(LvFicherosAbiertos, TipoListView.Fichero)

            'ListView que contiene los resultados en formato de lista
            ListViewFormato(LvFacturas, TipoListView.Factura)

            ' A custom format of a single space makes each date picker show blank, which reads as
            ' "no date filter" until the user picks a date.
            TxtEmision1.Format = DateTimePickerFormat.Custom
            TxtEmision1.CustomFormat = " "

            TxtEmision2.Format = DateTimePickerFormat.Custom
            TxtEmision2.CustomFormat = " "

            TxtRecepcion1.Format = DateTimePickerFormat.Custom
            TxtRecepcion1.CustomFormat = " "

            TxtRecepcion2.Format = DateTimePickerFormat.Custom
            TxtRecepcion2.CustomFormat = " "

            'Limpiamos las tablas de todos los datos en la inicialización
            ClsTablas.LimpiarTablas()

            'Eliminamos las tablas si es necesario por estar mal estructuradas o no existir
            ClsTablas.BorrarTablas()

            'Creamos las tablas
            ClsTablas.CrearTablasSiNoExisten()

            'Limpiamos el litview y lo traducimos
            LvAdjuntos.Clear()

            'Metemos el encabezado
            ListviewCabecera(LvAdjuntos, TipoListView.Adjuntos)

            'Metemos formato
            ListViewFormato(LvAdjuntos, TipoListView.Adjuntos)

            ' Empty strings clear whatever message area Mensaje fills.
            Mensaje(String.Empty, String.Empty, String.Empty)

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)

        Catch Ex As Exception
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message)

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick several archive files, starting in the last folder used, and processes
    ''' them one at a time with progress shown per file. Results and the summary window are loaded
    ''' only when the dialog is confirmed.
    ''' </summary>
    Private Sub AbrirFicheros()
        Try
            ' IndiceFicheros counts from 1 for the progress label: on the third of five files the
            ' call passes 5 as the total, 3 as the position and "3/5" as the text.
            Dim IndiceFicheros As Long = 0
            Dim openFileDialog1 = New OpenFileDialog()
            Dim oFichero As String = Nothing
            Dim ultimaRuta As String = ""

            ultimaRuta = GetUltimaRutaUsada()

            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            openFileDialog1.InitialDirectory = ultimaRuta
            openFileDialog1.Filter = _Config_FiltroVentanaDialogoZip
            openFileDialog1.Multiselect = True

            If openFileDialog1.ShowDialog() = DialogResult.OK Then
                tabResultados.SelectTab(0)

                For i As Integer = 0 To openFileDialog1.FileNames.Count - 1
                    ' Cancelar is checked before each file, so cancelling stops between files; the
                    ' file being processed still finishes, and the files already done still reach
                    ' CargarResultados.
                    If Cancelar = True Then
                        Exit For
                    End If

                    oFichero = openFileDialog1.FileNames(i)
                    IndiceFicheros += 1

                    BarraProgreso(0, openFileDialog1.FileNames.Count, IndiceFicheros, oFichero, "",
                                  (IndiceFicheros & "/" & openFileDialog1.FileNames.Count))

                    ProcesarFichero(oFichero)

                    ' The bar is shown full after each file before the next one starts.
                    BarraProgreso(0, 100, 100, "", "", "")
                Next

                CargarResultados()
                ' oFichero still holds the last processed path here; it stays Nothing only if the
                ' loop ran no file.
                BarraProgreso(0, 0, 0, oFichero, Nothing, Nothing)
                CargarMensajes()
            End If

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Ex As Exception
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one summary from the success log and the error log and shows it in a modal window.
    ''' Nothing is shown when both counts are zero. Each section gets a translated upper-case
    ''' heading followed by that log's Texto. Reset is called only after Texto has been appended,
    ''' and both Mensaje builders are cleared after the window closes so the next batch starts
    ''' empty.
    ''' </summary>
    Private Sub CargarMensajes()
        Dim FrmMensaje As VentanaMensajes

        Try
            ' Or evaluates both counts; either log alone is enough to show the window.
            If LogFicherosOk.Cuenta > 0 Or LogFicherosErrores.Cuenta > 0 Then
                If LogFicherosOk.Cuenta > 0 Then
                    LogFicherosOk.Mensaje.AppendLine()
                    LogFicherosOk.Mensaje.Append(UCase(_translator.Traduce(ClsLg.V._Msg_Ficheros_ProcesadosCorrectamente)))
                    LogFicherosOk.Mensaje.AppendLine()
                    LogFicherosOk.Mensaje.Append(LogFicherosOk.Texto)
                    LogFicherosOk.Reset()
                End If

                If LogFicherosErrores.Cuenta > 0 Then
                    LogFicherosErrores.Mensaje.AppendLine()
                    LogFicherosErrores.Mensaje.Append(UCase(_translator.Traduce(ClsLg.V._Msg_Ficheros_NoProcesados)))
                    LogFicherosErrores.Mensaje.AppendLine()
                    LogFicherosErrores.Mensaje.Append(LogFicherosErrores.Texto)
                    LogFicherosErrores.Reset()
                End If

                ' The success section comes before the error section in the text shown.
                FrmMensaje = New VentanaMensajes With {
                    .Titulo = UCase(_translator.Traduce(ClsLg.V._Msg_Ficheros_ResultadoConservacion)),
                    .Mensaje = LogFicherosOk.Mensaje.ToString & LogFicherosErrores.Mensaje.ToString,
                    .BotonEtiqueta = _translator.Traduce(ClsLg.V._Msg_Ventana_BotonCerrar)
                }

                ' DeselectAll runs before ShowDialog so the message box opens without text
                ' selected.
                FrmMensaje.TxtMensaje.DeselectAll()
                FrmMensaje.ShowDialog()

                FrmMensaje = Nothing

                LogFicherosOk.Mensaje.Clear()
                LogFicherosErrores.Mensaje.Clear()
            End If
        Catch Ex As Exception
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message) 'Gestion error
        End Try

        FrmMensaje = Nothing
    End Sub

    ''' <summary>
    ''' Runs a search over the loaded invoices. With no invoices in the database it warns the user
    ''' and restarts the session through NuevoProceso. Otherwise it shows the results tab with a
    ''' count, or the first tab and a notice when nothing matched.
    ''' </summary>
    Private Sub BuscarFacturas()
        Try
            EstadoInterfaz(EstadosInterfaz.Activo)

            'Comprobamos que se han cargado registros y sino salimos
            If ClsTablas.TotalFacturasDb() <= 0 Then
                MsgBox(_translator.Traduce(ClsLg.V._Msg_NoHayRegistrosDb), MsgBoxStyle.Information, _Config_AppTitulo)
                NuevoProceso()
                Exit Sub
            End If

            ' _buscar stays True for the whole of BuscarYCargar and is cleared on both the normal
            ' path and the error path.
            _buscar = True

            If BuscarYCargar() = True Then
                tabResultados.SelectTab(1)
                ' The status line joins the translated label, one space and the number of rows now
                ' in LvFacturas.
                BarraProgreso(0, 0, 0, _translator.Traduce(ClsLg.V._Msg_TotalFacturasEncontrada) & Space(1) & LvFacturas.Items.Count, "", "")
            Else
                tabResultados.SelectTab(0)
                BarraProgreso(0, 0, 0, _translator.Traduce(ClsLg.V._Msg_NoSeHanEncontradoResultados), "", "")

                MsgBox(_translator.Traduce(ClsLg.V._Msg_NoSeHanEncontradoResultados), MsgBoxStyle.Information)
            End If

            _buscar = False
        Catch Ex As Exception
            _buscar = False
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks every search filter: the dates through the single-space format, the combo and text
    ''' boxes set to Nothing, and the checks removed from the two multi-select lists. Combo item
    ''' lists are kept, unlike ResetCombosBusqueda, so the choices stay available.
    ''' </summary>
    Private Sub LimpiarCamposBusqueda()
        Try
            'Reiniciamos los valores de la interface
            TxtEmision1.Format = DateTimePickerFormat.Custom
            TxtEmision1.CustomFormat = " "

            TxtEmision2.Format = DateTimePickerFormat.Custom
            TxtEmision2.CustomFormat = " "

            TxtRecepcion1.Format = DateTimePickerFormat.Custom
            TxtRecepcion1.CustomFormat = " "

            TxtRecepcion2.Format = DateTimePickerFormat.Custom
            TxtRecepcion2.CustomFormat = " "

            cboClaseIRPF.Text = Nothing
            cmbFactura0.Text = Nothing
            cboTipoIRPF.Text = Nothing

            cboFactura1.Text = Nothing
            cboNumArchivo.Text = Nothing
            cboIvas0.Text = Nothing

            cboImpuesto.Text = Nothing
            cboIvas1.Text = Nothing

            cboRecargo.Text = Nothing
            cboIvas2.Text = Nothing

            TxtFactura0.Text = Nothing
            txtFactura1.Text = Nothing
            txtNumero.Text = Nothing
            txtCif.Text = Nothing
            txtNArchivo.Text = Nothing
            cboMoneda.Text = Nothing
            txtCuotaImp.Text = Nothing
            txtIva2.Text = Nothing
            txtBaseImp.Text = Nothing

            cboFactura1.TabIndex = 0
            cboNumArchivo.TabIndex = 0
            cboIvas0.TabIndex = 0
            cboIvas1.TabIndex = 0
            cboIvas2.TabIndex = 0
            cmbFactura0.TabIndex = 0

            'A los combos que permiten la seleccion múltiple debemos quitarles todas las selecciones
            QuitarChecks(lvwImpuestos)
            QuitarChecks(lvwProveedores)
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every checked row of the given list view; rows that are not checked are left as
    ''' they are.
    ''' </summary>
    Private Sub QuitarChecks(objeto As ListView)
        With objeto.CheckedItems
            For Each objItem As ListViewItem In objeto.CheckedItems
                objItem.Checked = False
            Next
        End With
    End Sub

    ''' <summary>
    ''' Removes each checked file from the open-files list, together with its stored process data
    ''' (keyed by sub-item 2) and its working directory (sub-item 1). Then it clears both result
    ''' lists and reloads the results. It goes back to the first tab when CargarResultados returns
    ''' False.
    ''' </summary>
    Private Sub QuitarSeleccion()
        Dim iRecorre As Integer = 0

        Try
            ' Each outer pass removes at most one row and then leaves the inner scan with Exit
            ' For, because the indices shift after a removal. With three rows and rows 0 and 2
            ' checked, pass 1 removes row 0, pass 2 finds the old row 2 at index 1, and pass 3
            ' removes nothing. The outer count is fixed at the start, so there are always enough
            ' passes.
            For i As Integer = 0 To LvFicherosAbiertos.Items.Count - 1
                For iRecorre = 0 To LvFicherosAbiertos.Items.Count - 1
                    'Si es cierto significa que quitamos del listview y de la tabla de ficheros abivertos todos los registros que haya heredado
                    If LvFicherosAbiertos.Items(iRecorre).Checked = True Then
                        'Borramos los datos del proceso
                        ClsTablas.BorrarDatosProceso(LvFicherosAbiertos.Items(iRecorre).SubItems(2).Text)

                        'Borramos el directorio de trabajo
                        ClsDirectorios.BorrarDirectorioTrabajo(LvFicherosAbiertos.Items(iRecorre).SubItems(1).Text)

                        'Borramos el registro visual
                        LvFicherosAbiertos.Items(iRecorre).Remove()

                        Exit For
                    End If
                Next
            Next

            ' Clear also drops the columns, not only the rows.
            LvAdjuntos.Clear()
            LvFacturas.Clear()

            If Not CargarResultados() Then
                tabResultados.SelectTab(0)
            End If
        Catch Exc As Exception
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks ClsValidarFirma to check the signatures of the invoices listed in LvFacturas. The
    ''' result window is shown only when the output text, once trimmed, is not blank. The method
    ''' returns early when SinMarcar reports True for the signature-check message.
    ''' </summary>
    Private Sub ValidarFirmasXml()
        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            Dim FrmMensaje As VentanaMensajes
            Dim CadenaSalida As String = String.Empty

            If SinMarcar(ClsLg.V._Msg_MensajeValidarFirma) Then Exit Sub

            'Llamada a la funcion global de validar firmas digitales.
            ClsValidarFirma.ValidarFirmas(LvFacturas, 10, CadenaSalida)

            ' Trim plus Len treats output made only of spaces as no result.
            If Len(Trim(CadenaSalida)) > 0 Then
                FrmMensaje = New VentanaMensajes With {
                .Mensaje = vbCrLf & vbCrLf & Space(3) & UCase("Resultado Ficheros Firmados") & CadenaSalida,
                .Titulo = _translator.Traduce(ClsLg.V._Msg_Firma_TituloFirma)
            }
                FrmMensaje.ShowDialog()
                FrmMensaje = Nothing
            End If

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)

        Catch Ex As Exception
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            ClsLog.Notificacion(Ex.TargetSite.Name, Ex.Source, Ex.Message)
            MsgBox(Ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the whole content of the given builder with valor. The caller's StringBuilder
    ''' instance is reused, so every holder of that reference sees the new value.
    ''' </summary>
    Private Sub Centinela(cent As StringBuilder, ByVal valor As String)
        cent.Clear()
        cent.Append(valor)
    End Sub

    ''' <summary>
    ''' Checks every invoice row. LvAdjuntos is hidden during the loop and shown again on both the
    ''' normal path and the error path.
    ''' </summary>
    Private Sub SeleccionarTodos()
        Dim x As Integer

        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            LvAdjuntos.Visible = False

            If LvFacturas.Items.Count > 0 Then
                For x = 0 To LvFacturas.Items.Count - 1
                    LvFacturas.Items(x).Checked = True
                Next
            End If

            LvAdjuntos.Visible = True

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Exc As Exception
            LvAdjuntos.Visible = True
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        End Try
    End Sub

    ''' <summary>
    ''' Checks every attachment row, with the list hidden while the rows change and restored even
    ''' after an error.
    ''' </summary>
    Private Sub SeleccionarTodosAdjuntos()
        Dim x As Integer

        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            LvAdjuntos.Visible = False

            If LvAdjuntos.Items.Count > 0 Then
                For x = 0 To LvAdjuntos.Items.Count - 1
                    LvAdjuntos.Items(x).Checked = True
                Next
            End If

            LvAdjuntos.Visible = True

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Exc As Exception
            LvAdjuntos.Visible = True
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks all attachment rows by walking the list's CheckedItems collection, with the list
    ''' hidden during the change.
    ''' </summary>
    Private Sub DeseleccionarTodosAdjuntos()
        Dim objCollection As ListView.CheckedListViewItemCollection

        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            LvAdjuntos.Visible = False

            objCollection = LvAdjuntos.CheckedItems

            For Each objItem As ListViewItem In objCollection
                objItem.Checked = False
            Next

            LvAdjuntos.Visible = True

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Exc As Exception
            LvAdjuntos.Visible = True
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks every row of the open-files list, which marks all of them for QuitarSeleccion.
    ''' </summary>
    Private Sub SeleccionarTodosQuitar()
        Dim x As Integer

        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            LvFicherosAbiertos.Visible = False

            If LvFicherosAbiertos.Items.Count > 0 Then
                For x = 0 To LvFicherosAbiertos.Items.Count - 1
                    LvFicherosAbiertos.Items(x).Checked = True
                Next
            End If

            LvFicherosAbiertos.Visible = True

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Exc As Exception
            LvFicherosAbiertos.Visible = True
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every open file, so a later QuitarSeleccion removes nothing.
    ''' </summary>
    Private Sub DeseleccionarTodosQuitar()
        Dim objCollection As ListView.CheckedListViewItemCollection

        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            LvFicherosAbiertos.Visible = False

            objCollection = LvFicherosAbiertos.CheckedItems

            For Each objItem As ListViewItem In objCollection
                objItem.Checked = False
            Next

            LvFicherosAbiertos.Visible = True

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Exc As Exception
            LvFicherosAbiertos.Visible = True
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every invoice row. The rows come from LvFacturas, while the list hidden and shown
    ''' again around the loop is LvAdjuntos.
    ''' </summary>
    Private Sub DeseleccionarTodos()
        Dim objCollection As ListView.CheckedListViewItemCollection

        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)

            LvAdjuntos.Visible = False

            objCollection = LvFacturas.CheckedItems

            For Each objItem As ListViewItem In objCollection
                objItem.Checked = False
            Next

            LvAdjuntos.Visible = True

            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
        Catch Exc As Exception
            LvAdjuntos.Visible = True
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the text of every filter control to an empty string, including the date pickers and the
    ''' two list views. It is called from NuevoProceso before LimpiarCamposBusqueda, which then
    ''' reapplies the blank date format.
    ''' </summary>
    Private Sub ResetCamposBusqueda()
        Try
            lvwProveedores.Text = String.Empty
            cboFactura1.Text = String.Empty
            cboIvas0.Text = String.Empty
            cboIvas1.Text = String.Empty
            cboImpuesto.Text = String.Empty
            cboRecargo.Text = String.Empty
            cboIvas2.Text = String.Empty
            cboClaseIRPF.Text = String.Empty
            cmbFactura0.Text = String.Empty
            cboTipoIRPF.Text = String.Empty
            cboNumArchivo.Text = String.Empty
            lvwImpuestos.Text = String.Empty
            txtNumero.Text = String.Empty
            txtCif.Text = String.Empty
            txtFactura1.Text = String.Empty
            txtNArchivo.Text = String.Empty
            cboMoneda.Text = String.Empty
            TxtEmision1.Text = String.Empty
            TxtEmision2.Text = String.Empty
            TxtRecepcion1.Text = String.Empty
            TxtRecepcion2.Text = String.Empty
            TxtFactura0.Text = String.Empty
            txtBaseImp.Text = String.Empty
            txtCuotaImp.Text = String.Empty
            txtIva2.Text = String.Empty
        Catch Exc As Exception
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the item lists of the filter combos and the two multi-select list views, so
    ''' NuevoProceso must reload them through CargarCombos afterwards.
    ''' </summary>
    Private Sub ResetCombosBusqueda()
        Try
            cboFactura1.Items.Clear()

            cboIvas0.Items.Clear()
            cboIvas1.Items.Clear()
            cboImpuesto.Items.Clear()
            cboRecargo.Items.Clear()
            cboIvas2.Items.Clear()
            cboClaseIRPF.Items.Clear()
            cmbFactura0.Items.Clear()
            cboTipoIRPF.Items.Clear()

            cboNumArchivo.Items.Clear()

            lvwProveedores.Items.Clear()

            lvwImpuestos.Items.Clear()
        Catch Exc As Exception
            ClsLog.Notificacion(Exc.TargetSite.Name, Exc.Source, Exc.Message)
        End Try
    End Sub

#End Region

End Class
