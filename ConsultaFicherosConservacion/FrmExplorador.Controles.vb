' Holds the search-and-results behaviour of the explorer form: it fills the filter combos with
' comparison operators, sets translated captions, builds and sizes ListView columns for invoices,
' files and attachments, and handles sorting, date clearing, attachment opening and progress
' display. Column positions set by ListviewCabecera are relied on by ListViewFormato and by the
' attachment double-click, so the two must stay in step. Longer operations are wrapped in
' EstadoInterfaz BusquedaOn and BusquedaOff so the interface is restored on success, failure and
' exception alike. Checking invoices rebuilds the attachment list unless _buscar is set. Most
' methods catch their exceptions and send the target site, source and message to
' ClsLog.Notificacion instead of rethrowing.
Imports ConsultaFicherosConservacionClases
Imports System.Drawing.Printing
Imports System.Data.SqlClient


Imports System.Windows.Forms
Imports System.Net.Mail

Partial Public Class FrmExplorador
    Inherits System.Windows.Forms.Form

#Region "Variables de clase"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Fills each comparison combo with a fixed operator list and selects the first entry, so "="
    ''' is the default filter. The currency combo is only cleared here; this method adds no items to
    ''' it.
    ''' </summary>
    Public Sub CargarCombos()
        Try
            'Limpiar los combos
            'Monedas--------------
            cboMoneda.Items.Clear()

            'Importe Ivas Gestor----------------------------
            'ComboBox Ivas2
            'Limpiamos los items.
            cboIvas2.Items.Clear()
            'Agregamos los items.
            cboIvas2.Items.Add("=")
            ' Adding order fixes the indexes: 0 "=", 1 ">", 2 "<", 3 "<>". The same order is used
            ' for every operator combo, so a given SelectedIndex means the same operator in each.
            cboIvas2.Items.Add(">")
            cboIvas2.Items.Add("<")
            cboIvas2.Items.Add("<>")
            cboIvas2.SelectedIndex = 0
            'ComboBox Ivas0
            'Limpiamos los items.
            cboIvas0.Items.Clear()
            'Agregamos los items.
            cboIvas0.Items.Add("=")
            cboIvas0.Items.Add(">")
            cboIvas0.Items.Add("<")
            cboIvas0.Items.Add("<>")
            cboIvas0.SelectedIndex = 0
            'ComboBox Ivas1
            'Limpiamos los items.
            cboIvas1.Items.Clear()
            'Agregamos los items.
            cboIvas1.Items.Add("=")
            cboIvas1.Items.Add(">")
            cboIvas1.Items.Add("<")
            cboIvas1.Items.Add("<>")
            cboIvas1.SelectedIndex = 0
            '------------------------------------------------------------------------

            'Importe Ivas Cliente---------------------------
            'ComboBox Factura0
            'Limpiamos los items.
            cmbFactura0.Items.Clear()

            'Agregamos los items.
            cmbFactura0.Items.Add("=")
            cmbFactura0.Items.Add(">")
            cmbFactura0.Items.Add("<")
            cmbFactura0.Items.Add("<>")
            ' Only this combo has "Like", at index 4. The other operator combos stop at index 3.
            cmbFactura0.Items.Add("Like")
            cmbFactura0.SelectedIndex = 0
            'ComboBox Factura1
            'Limpiamos los items.
            cboFactura1.Items.Clear()

            'Agregamos los items.
            cboFactura1.Items.Add("=")
            cboFactura1.Items.Add(">")
            cboFactura1.Items.Add("<")
            cboFactura1.Items.Add("<>")
            cboFactura1.SelectedIndex = 0
            '---------------------------------------------------
            'ComboBox cboNumArchivo
            'Limpiamos los items.
            cboNumArchivo.Items.Clear()

            'Agregamos los items.
            cboNumArchivo.Items.Add("=")
            cboNumArchivo.Items.Add(">")
            cboNumArchivo.Items.Add("<")
            cboNumArchivo.Items.Add("<>")
            cboNumArchivo.SelectedIndex = 0
            '---------------------------------------------------

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption by passing a key from ClsLg.V through _translator.Traduce. Nothing here
    ''' depends on earlier state, so calling it again refreshes all captions, for example after the
    ''' translator changes.
    ''' </summary>
    Public Sub CargarEtiquetas()
        Try
            gbBasesImp.Text = _translator.Traduce(ClsLg.V._texto_lblBasesImp)
            gbEntidades.Text = _translator.Traduce(ClsLg.V._texto_lblEntidades)
            lblNumero.Text = _translator.Traduce(ClsLg.V._texto_lblNumero)
            lblCifNif.Text = _translator.Traduce(ClsLg.V._texto_lblCifNif)
            ' lblFactura1 gets the invoice-total caption and lblFactura0 gets the IRPF quota
            ' caption, so the label names do not describe their text.
            lblFactura1.Text = _translator.Traduce(ClsLg.V._texto_lblTotalFactura)
            lblNumArchivo.Text = _translator.Traduce(ClsLg.V._texto_lblNumeroArchivo)
            lblEmision1.Text = _translator.Traduce(ClsLg.V._texto_lblFemision)
            lblEmision2.Text = _translator.Traduce(ClsLg.V._texto_lblFeHasta)
            lblRecepcion1.Text = _translator.Traduce(ClsLg.V._texto_lblFrDesde)
            lblRecepcion2.Text = _translator.Traduce(ClsLg.V._texto_lblFrHasta)
            lblClaseIRPF.Text = _translator.Traduce(ClsLg.V._texto_lblClaseIrpf)
            lblFactura0.Text = _translator.Traduce(ClsLg.V._texto_lblCuotaIRPF)
            lblMoneda.Text = _translator.Traduce(ClsLg.V._texto_lblMoneda)
            ' The three lblIvas labels are the tax base (0), the tax quota (1) and the surcharge
            ' quota (2). Their operator combos carry the same suffixes.
            lblIvas0.Text = _translator.Traduce(ClsLg.V._texto_lblBaseImp)
            lblIvas1.Text = _translator.Traduce(ClsLg.V._texto_lblCuotaImp)
            lblRecargo.Text = _translator.Traduce(ClsLg.V._texto_lblRequi)
            lblIvas2.Text = _translator.Traduce(ClsLg.V._texto_lblCuotaReqEq)

            btnBuscarFacturas.Text = _translator.Traduce(ClsLg.V._texto_btnBuscar)
            btnLimpiarCamposBusqueda.Text = _translator.Traduce(ClsLg.V._texto_btnLimpiar)
            lblTipoIRPF.Text = _translator.Traduce(ClsLg.V._texto_lblTipo)
            lblImpuesto.Text = _translator.Traduce(ClsLg.V._texto_impuesto)

            BtnAbrirXml.Text = _translator.Traduce(ClsLg.V._Etiqueta_AbrirXml)
            BtnNuevo.Text = _translator.Traduce(ClsLg.V._Etiqueta_Nuevo)

            TabPage1.Text = _translator.Traduce(ClsLg.V._Etiqueta_Condiciones)
            TabPage2.Text = _translator.Traduce(ClsLg.V._Etiqueta_Resultados)
            TabPage3.Text = _translator.Traduce(ClsLg.V._Etiqueta_FicherosAbiertos)

            BtnQuitarSeleccion.Text = _translator.Traduce(ClsLg.V._Etiqueta_QuitarFichero)

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the currently checked invoice rows to the overload that takes a list. Callers such as
    ''' the ItemChecked handler therefore need no arguments.
    ''' </summary>
    Private Sub CargarAdjuntos()
        Try
            CargarAdjuntos(GetListViewItemsCheckeados(LvFacturas))

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when EnviarAdjuntosMail succeeds. It sets the interface to busy first and
    ''' sets it back to BusquedaOff on every exit path, including the exception path. The function
    ''' has no declared type, so the result is a boxed Boolean.
    ''' </summary>
    Private Function EnviarAdjuntos()
        Try
            EstadoInterfaz(EstadosInterfaz.BusquedaOn)
            'Se comprueba si se ha seleccionado algún registro
            If LvFacturas.CheckedItems.Count = 0 And LvAdjuntos.CheckedItems.Count = 0 Then
                EstadoInterfaz(EstadosInterfaz.BusquedaOff)
                MsgBox(_translator.Traduce(ClsLg.V._Msg_MensajeEnviar), MsgBoxStyle.Information)
                Return False
            End If


            If EnviarAdjuntosMail() Then
                EstadoInterfaz(EstadosInterfaz.BusquedaOff)
                Return True
            Else
                ' On a False result the user sees the Outlook export error before the interface is
                ' released.
                MsgBox(_translator.Traduce(ClsLg.V._Error_Exportacionoutlook), MsgBoxStyle.Information)
                EstadoInterfaz(EstadosInterfaz.BusquedaOff)
                Return False
            End If

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            EstadoInterfaz(EstadosInterfaz.BusquedaOff)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Drives the four page-navigation buttons and the page label. With Total 0 or 1 all buttons
    ''' are hidden and disabled and the label is cleared. Otherwise, with Total 5: page 1 disables
    ''' first and previous; page 5 disables next and last; page 3 enables all four.
    ''' </summary>
    Public Sub BotonesPDF(ByRef btnPri As Button, ByRef btnAnt As Button, ByRef btnSig As Button, ByRef btnUlt As Button, Pagina As Long, Total As Long)
        Try
            If Total = 1 Or Total = 0 Then
                btnPri.Enabled = False
                btnAnt.Enabled = False
                btnSig.Enabled = False
                btnUlt.Enabled = False
                lblPaginas.Text = String.Empty

                btnPri.Visible = False
                btnAnt.Visible = False
                btnSig.Visible = False
                btnUlt.Visible = False

            Else
                btnPri.Visible = True
                btnAnt.Visible = True
                btnSig.Visible = True
                btnUlt.Visible = True

                ' Page 1 is tested before Page = Total. When Total is 2 or more the two cannot
                ' coincide. A Pagina outside 1..Total falls to the last branch and enables every
                ' button.
                If Pagina = 1 Then
                    btnPri.Enabled = False
                    btnAnt.Enabled = False
                    btnSig.Enabled = True
                    btnUlt.Enabled = True
                ElseIf Pagina = Total Then
                    btnPri.Enabled = True
                    btnAnt.Enabled = True
                    btnSig.Enabled = False
                    btnUlt.Enabled = False
                Else
                    btnPri.Enabled = True
                    btnAnt.Enabled = True
                    btnSig.Enabled = True
                    btnUlt.Enabled = True
                End If
                ' Example: Pagina 3 and Total 5 give "Página 3 de 5". This text is built directly
                ' rather than through _translator.
                lblPaginas.Text = "Página " & Pagina & " de " & Total
            End If
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the column set for one of three layouts: Factura with 13 columns (0–12), Fichero
    ''' with 3, and Adjuntos with 4. Columns are addressed by index right after being added, so
    ''' their order here is the order ListViewFormato sizes and that SubItems indexes read.
    ''' </summary>
    Public Sub ListviewCabecera(objeto As ListView, Tipo As TipoListView)
        Try

            If Tipo = TipoListView.Factura Then
                ' ListView.Clear removes items as well as columns. Calling this after rows are
                ' loaded empties the list.
                objeto.Clear()
                objeto.View = View.Details
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(0).Text = "Num. Archivo"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(1).Text = "Num. Factura"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(2).Text = "Entidad"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(3).Text = "NIF"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(4).Text = "Concepto"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(5).Text = "Fecha de Emisión"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(6).Text = "Fecha de Recepción"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(7).Text = "Tipo"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(8).Text = "Importe Total"
                ' Only the total amount column is right-aligned, so figures line up by their last
                ' digit.
                objeto.Columns(8).TextAlign = HorizontalAlignment.Right
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(9).Text = "Fichero Nombre"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(10).Text = "Fichero"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(11).Text = "Ruta"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(12).Text = "Emisor"

            End If

            If Tipo = TipoListView.Fichero Then
                objeto.Clear()
                objeto.View = View.Details
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(0).Text = "Fichero Nombre"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(1).Text = "Url"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(2).Text = "Identificador"

            End If

            If Tipo = TipoListView.Adjuntos Then
                objeto.Clear()
                objeto.View = View.Details
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(0).Text = "NumArchivo"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(1).Text = "Fichero Nombre"
                objeto.Columns.Add(New ColumnHeader())
                ' Column 2 of the attachment layout holds the path that LvAdjuntos_DoubleClick
                ' passes to Abrir.
                objeto.Columns(2).Text = "Ruta"
                objeto.Columns.Add(New ColumnHeader())
                objeto.Columns(3).Text = "Identificador"

            End If

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a "Realizando Ordenación" message while the invoice list is re-sorted. The order
    ''' toggles per column: a click on a new column stores it in sortColumn and resets Sorting to
    ''' None. Further clicks on the same column switch between Ascending and None. Example: clicking
    ''' column 2 three times gives None, Ascending, None.
    ''' </summary>
    Private Sub LvFacturas_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles LvFacturas.ColumnClick
        Dim Proceso As New FrmMensajeProceso
        Try
            Proceso.Mensaje = "Realizando Ordenación"
            ' Centres the message using this form's size. For a 1000×600 form and a 300×100
            ' message, Left is 350 and Top is 250.
            Proceso.Left = (Me.Width / 2) - (Proceso.Width / 2)
            Proceso.Top = (Me.Height / 2) - (Proceso.Height / 2)
            Proceso.Show()

            EstadoInterfaz(FrmExplorador.EstadosInterfaz.BusquedaOn)
            ' Determine whether the column is the same as the last column clicked.
            If e.Column <> sortColumn Then
                ' Set the sort column to the new column.
                sortColumn = e.Column
                ' Reset the sort order by default.
                LvFacturas.Sorting = Windows.Forms.SortOrder.None

            Else
                ' Determine what the last sort order was and change it.
                If LvFacturas.Sorting = Windows.Forms.SortOrder.None Then
                    LvFacturas.Sorting = Windows.Forms.SortOrder.Ascending
                Else
                    LvFacturas.Sorting = Windows.Forms.SortOrder.None
                End If

            End If

            ' Call the sort method to manually sort.
            LvFacturas.ListViewItemSorter = New ListViewItemComparer(e.Column, LvFacturas.Sorting)
            LvFacturas.Sort()
            EstadoInterfaz(FrmExplorador.EstadosInterfaz.BusquedaOff)
            Proceso.Hide()

        Catch ex As Exception
            ' On failure the interface and message are restored but nothing is logged.
            EstadoInterfaz(FrmExplorador.EstadosInterfaz.BusquedaOff)
            Proceso.Hide()
        End Try

        ' Placed after the Try block, so the message form is disposed on both the normal and the
        ' exception path.
        Proceso.Dispose()
        Proceso = Nothing
    End Sub

    ''' <summary>
    ''' Sets column widths as fractions of the list width. It expects the columns already created by
    ''' ListviewCabecera with the same Tipo; the Count &gt; 0 check only guards against an empty
    ''' set. Widths are assigned from Decimal products and are rounded to whole pixels.
    ''' </summary>
    Public Sub ListViewFormato(objeto As ListView, Tipo As TipoListView)
        Try
            objeto.View = View.Details
            Dim x As Decimal = 0
            If Tipo = TipoListView.Factura Then
                ' The invoice layout is resized only when LvFacturas is wider than 700 pixels.
                ' Narrower lists keep their existing widths.
                If LvFacturas.Width > 700 Then
                    If objeto.Columns.Count > 0 Then
                        ' Example: width 900 gives x = 30, so column 2 is 180 and column 4 is 54.
                        ' The visible multipliers add up to 20.6 of 30 units, about 69% of the
                        ' width.
                        x = LvFacturas.Width / 30
                        objeto.Columns(0).Width = x * 2
                        objeto.Columns(1).Width = x * 2
                        objeto.Columns(2).Width = x * 6
                        objeto.Columns(3).Width = x * 2
                        objeto.Columns(4).Width = x * 1.8
                        objeto.Columns(5).Width = x * 1.8
                        objeto.Columns(6).Width = x * 1.5
                        objeto.Columns(7).Width = x * 1.5
                        objeto.Columns(8).Width = x * 2
                        ' Columns 9–12 get width 0. They stay in each row as data but are not
                        ' shown.
                        objeto.Columns(9).Width = x * 0
                        objeto.Columns(10).Width = x * 0
                        objeto.Columns(11).Width = x * 0
                        objeto.Columns(12).Width = x * 0
                    End If
                End If
            End If

            If Tipo = TipoListView.Fichero Then
                If objeto.Columns.Count > 0 Then
                    ' Each of the three file columns gets a third of the width (2 of 6 parts).
                    x = objeto.Width / 6
                    objeto.Columns(0).Width = x * 2
                    objeto.Columns(1).Width = x * 2
                    objeto.Columns(2).Width = x * 2
                End If
            End If

            If Tipo = TipoListView.Adjuntos Then
                If objeto.Columns.Count > 0 Then
                    ' Name and number columns each take a quarter of the width. Ruta and
                    ' Identificador are hidden at zero width but still hold the path used for
                    ' opening.
                    x = objeto.Width / 8
                    objeto.Columns(0).Width = x * 2
                    objeto.Columns(1).Width = x * 2
                    objeto.Columns(2).Width = x * 0
                    objeto.Columns(3).Width = x * 0
                End If
            End If

            x = Nothing
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

#End Region

#Region "Eventos ControlText"

    ' Evento para bloquear el tecleo en los ComboBox
    Private Sub LockedWriter(sender As Object, e As KeyPressEventArgs) Handles cboNumArchivo.KeyPress, cboFactura1.KeyPress, cboClaseIRPF.KeyPress, cmbFactura0.KeyPress, cboTipoIRPF.KeyPress, cboMoneda.KeyPress, cboRecargo.KeyPress, cboImpuesto.KeyPress, cboIvas0.KeyPress

        ' Replacing the character with ChrW(0) discards every typed key, so these combos change
        ' only by picking from the list. cboIvas1 and cboIvas2 are not in the Handles list, so
        ' this handler does not block typing in them.
        e.KeyChar = ChrW(0)

    End Sub


    ''' <summary>
    ''' Blank dates are shown with a Custom format of a single space. A right click applies it; a
    ''' left click restores the Short format.
    ''' </summary>
    Private Sub TxtEmisionRecepcion_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TxtEmision2.MouseDown, TxtRecepcion2.MouseDown, TxtRecepcion1.MouseDown, TxtEmision1.MouseDown
        Try
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Dim f As DateTimePicker = sender

                    ' A blanked picker shows " " (length 1), so a left click there sets today's
                    ' date. A picker already showing a date keeps its value and only has its
                    ' format reset.
                    If Len(f.Text) <= 2 Then
                        f.Value = Date.Today
                    End If
                    f.Format = DateTimePickerFormat.Short

                Case Windows.Forms.MouseButtons.Right
                    Dim f As DateTimePicker = sender
                    f.Format = DateTimePickerFormat.Custom
                    f.CustomFormat = " "

            End Select
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try

    End Sub

    Private Sub TxtEmision1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtEmision2.KeyPress, TxtRecepcion2.KeyPress, TxtRecepcion1.KeyPress, TxtEmision1.KeyPress
        Try
            ' Escape blanks the date the same way a right click does.
            If Asc(e.KeyChar) = Keys.Escape Then
                Dim TextBox As DateTimePicker = sender
                TextBox.Format = DateTimePickerFormat.Custom
                TextBox.CustomFormat = " "

            End If
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try

    End Sub

    Private Sub TxtEmision1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtEmision2.KeyDown, TxtRecepcion2.KeyDown, TxtRecepcion1.KeyDown, TxtEmision1.KeyDown

        Try
            ' Delete produces no character, so it arrives only through KeyDown and needs this
            ' handler rather than KeyPress. It blanks the picker like Escape.
            If e.KeyCode = Keys.Delete Then
                Dim TextBox As DateTimePicker = sender
                TextBox.Format = DateTimePickerFormat.Custom
                TextBox.CustomFormat = " "

            End If
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try


    End Sub


#End Region

#Region "Evento ItemCheck del listado"

    Private Sub Listado_ItemCheck(sender As Object, e As ItemCheckEventArgs)

    End Sub


    Private Sub LvFacturas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LvFacturas.KeyPress
        ' Enter runs the same handler as a selection change.
        If Asc(e.KeyChar) = Keys.Enter Then
            Call Listview_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Opens the path in SubItems(2), the hidden Ruta column of the attachment layout. With nothing
    ''' selected, SelectedItems(0) throws. That exception's text is shown in a message box instead
    ''' of being logged.
    ''' </summary>
    Private Sub LvAdjuntos_DoubleClick(sender As Object, e As EventArgs) Handles LvAdjuntos.DoubleClick
        Try
            Dim item As ListViewItem = LvAdjuntos.SelectedItems(0)
            Call Abrir(item.SubItems(2).Text)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try


    End Sub

    ''' <summary>
    ''' Passes the path to Process.Start, which opens it with its associated program. Failures are
    ''' logged only, so the user sees no message from here.
    ''' </summary>
    Private Sub Abrir(Ruta As String)
        Try
            Process.Start(Ruta)
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every check or uncheck rebuilds the attachment list from all checked invoices. While _buscar
    ''' is True the rebuild is skipped.
    ''' </summary>
    Private Sub LvFacturas_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles LvFacturas.ItemChecked
        Try

            If Not _buscar Then CargarAdjuntos()

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

#End Region

#Region "Visualización de Mensajes de Proceso"
    ''' <summary>
    ''' Shows or hides the progress bar and status labels, then sets its range and position.
    ''' Example: minimo 0, maximo 100, valor 40 shows the bar at 40%. Valor 0 or less hides the bar
    ''' and all three labels.
    ''' </summary>
    Private Sub BarraProgreso(minimo As Long, maximo As Long, valor As Long, Optional m1 As String = "", Optional m2 As String = "", Optional m3 As String = "")
        Try
            If valor > 0 Then
                ProgressBar1.Visible = True
            End If

            If valor <= 0 Then
                ProgressBar1.Visible = False
                ToolStripStatusLabel1.Visible = False
                ToolStripStatusLabel2.Visible = False
                ToolStripStatusLabel3.Visible = False
            End If

            ' Lets pending window messages run before the bar is updated, so the form repaints
            ' during long work on the UI thread. Other events can also run at this point.
            Application.DoEvents()
            ' Minimum and Maximum are set before Value. A Value outside that range, or a Long too
            ' large for CInt, throws. The Catch then resets the bar to 0..0 and clears the first
            ' two labels.
            ProgressBar1.Minimum = CInt(minimo)
            ProgressBar1.Maximum = CInt(maximo)
            ProgressBar1.Value = CInt(valor)

            ' Runs after a possible hide. A non-empty message passed with valor 0 makes its label
            ' visible again.
            Mensaje(m1, m2, m3)

        Catch ex As Exception
            ProgressBar1.Visible = False
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 0
            ProgressBar1.Value = 0
            ToolStripStatusLabel1.Text = String.Empty
            ToolStripStatusLabel2.Text = String.Empty

            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Updates each status label only when its text is non-empty. An empty argument leaves that
    ''' label's previous text and visibility unchanged, so labels are hidden only through
    ''' BarraProgreso with valor 0 or less.
    ''' </summary>
    Private Sub Mensaje(Optional m1 As String = "", Optional m2 As String = "", Optional m3 As String = "")
        Try
            If Len(m1) > 0 Then
                ToolStripStatusLabel1.Visible = True
                ToolStripStatusLabel1.Text = m1
            End If

            If Len(m2) > 0 Then
                ToolStripStatusLabel2.Visible = True
                ToolStripStatusLabel2.Text = m2
            End If

            If Len(m3) > 0 Then
                ToolStripStatusLabel3.Visible = True
                ToolStripStatusLabel3.Text = m3
            End If

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

#End Region

End Class
