''' <summary>
''' Search, clearing, selecting and previewing, checking whole lists, sorting, dates and resizing
''' on the sample conservation file.
''' </summary>
Public Class PruebasBusqueda

    ''' <summary>
    ''' Each search starts from a clean form: tab 0 is selected first because Pulsar asserts that
    ''' the clear button can be selected. The numbers are returned sorted, so the list order on
    ''' screen does not affect the comparison.
    ''' </summary>
    Private Shared Function Buscar(f As FrmExplorador, filtro As Action(Of FrmExplorador)) As String()
        Ctl(Of TabControl)(f, "tabResultados").SelectTab(0)
        Pulsar(f, "btnLimpiarCamposBusqueda")
        filtro(f)
        Pulsar(f, "btnBuscarFacturas")
        Return Textos(Ctl(Of ListView)(f, "LvFacturas")).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' Text is set on any control; for combo boxes this sets the typed text and selects no item.
    ''' </summary>
    Private Shared Sub Poner(f As FrmExplorador, nombre As String, valor As String)
        Ctl(Of Control)(f, nombre).Text = valor
    End Sub

    ''' <summary>
    ''' Clearing leaves a picker in Custom format with a blank pattern, while a click on it switches
    ''' it to Short. Setting Short before the value marks the date as entered in the same way.
    ''' </summary>
    Private Shared Sub Fecha(f As FrmExplorador, nombre As String, valor As Date)
        Dim d As DateTimePicker = Ctl(Of DateTimePicker)(f, nombre)
        d.Format = DateTimePickerFormat.Short
        d.Value = valor
    End Sub

    Private Shared Sub Marcar(f As FrmExplorador, lista As String, texto As String)
        ' Single throws unless exactly one row has that text, so a misspelt name fails at this
        ' point instead of checking nothing.
        Ctl(Of ListView)(f, lista).Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = texto).Checked = True
    End Sub

    ''' <summary>
    ''' ParamArray lets a case expect no numbers at all, as the 1e3 case below does; the expected
    ''' numbers are written in ascending order to match Buscar.
    ''' </summary>
    Private Shared Sub Caso(casos As List(Of Tuple(Of Action(Of FrmExplorador), String())), filtro As Action(Of FrmExplorador), ParamArray esperado() As String)
        casos.Add(Tuple.Create(filtro, esperado))
    End Sub

    <Fact>
    Sub Buscar_CadaFiltroReduceLaLista()
        Dim casos As New List(Of Tuple(Of Action(Of FrmExplorador), String()))
        Caso(casos, Sub(f) Poner(f, "txtNumero", "A-001"), "1001")
        ' The asterisk acts as a wildcard, so any number starting with B matches.
        Caso(casos, Sub(f) Poner(f, "txtNumero", "B*"), "1002")
        ' The comparison with > is strict, so archive 1001 itself is left out and only 1002 and
        ' 1003 remain.
        Caso(casos, Sub(f)
                 Poner(f, "cboNumArchivo", ">")
                 Poner(f, "txtNArchivo", "1001")
             End Sub, "1002", "1003")
        Caso(casos, Sub(f)
                 Fecha(f, "TxtEmision1", #2/1/2024#)
                 Fecha(f, "TxtEmision2", #2/29/2024#)
             End Sub, "1002")
        ' With only the upper bound set, the search is open-ended below and keeps the two invoices
        ' received up to 12 February 2024.
        Caso(casos, Sub(f) Fecha(f, "TxtRecepcion2", #2/12/2024#), "1001", "1002")
        Caso(casos, Sub(f) Fecha(f, "TxtRecepcion1", #3/1/2024#), "1003")
        Caso(casos, Sub(f) Poner(f, "txtCif", "C*"), "1003")
        Caso(casos, Sub(f) Poner(f, "cboClaseIRPF", "Profesional"), "1001")
        Caso(casos, Sub(f) Poner(f, "cboTipoIRPF", "15"), "1001")
        Caso(casos, Sub(f)
                 Poner(f, "cmbFactura0", "Like")
                 Poner(f, "TxtFactura0", "1")
             End Sub, "1001")
        Caso(casos, Sub(f)
                 Poner(f, "cboFactura1", ">")
                 Poner(f, "txtFactura1", "300")
             End Sub, "1003")
        Caso(casos, Sub(f) Poner(f, "cboImpuesto", "7"), "1003")
        Caso(casos, Sub(f) Poner(f, "cboRecargo", "1"), "1002")
        Caso(casos, Sub(f) Poner(f, "cboMoneda", "USD"), "1002")
        Caso(casos, Sub(f)
                 Poner(f, "cboIvas1", "=")
                 Poner(f, "txtCuotaImp", "21")
             End Sub, "1001", "1003")
        Caso(casos, Sub(f)
                 Poner(f, "cboIvas2", ">")
                 Poner(f, "txtIva2", "10")
             End Sub, "1002")
        ' The amount written in exponent form must return an empty list.
        Caso(casos, Sub(f)
                 Poner(f, "cmbFactura0", "=")
                 Poner(f, "TxtFactura0", "1e3")
             End Sub)
        Caso(casos, Sub(f) Marcar(f, "lvwImpuestos", "IGIC"), "1003")
        Caso(casos, Sub(f) Marcar(f, "lvwProveedores", "Papeleria Garcia"), "1001")
        ' All four filters apply together, so the result is the intersection of their results:
        ' only 1003 passes every one.
        Caso(casos, Sub(f)
                 Poner(f, "cboIvas0", ">")
                 Poner(f, "txtBaseImp", "100")
                 Fecha(f, "TxtEmision1", #3/1/2024#)
                 Poner(f, "txtCif", "*3*")
             End Sub, "1003")

        ' One form serves every case, and the clear step inside Buscar stops one case's filters
        ' from carrying into the next.
        Dim formulario As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Try
            For Each c In casos
                ' Assert.Equal compares the arrays element by element, which is why both sides are
                ' in ascending order.
                Assert.Equal(c.Item2, Buscar(formulario, c.Item1))
            Next
        Finally
            formulario.Close()
        End Try
    End Sub

    <Fact>
    Sub Buscar_SinResultadosOSinFicheros_LoDice()
        ' A form with nothing loaded must report that no files are open instead of running the
        ' search.
        Dim f As FrmExplorador = AbrirPrograma()
        Try
            Buscar(f, Sub(x) Poner(x, "txtNumero", "A-001"))
            Assert.Contains("No hay Ficheros de Conservación Cargados", Vistos)
        Finally
            f.Close()
        End Try
        ' AbrirPrograma clears Vistos, so the second message must come from this form alone.
        f = AbrirConFicheros("Conservacion.zip")
        Try
            Assert.Empty(Buscar(f, Sub(x) Poner(x, "txtNumero", "ZZZ")))
            Assert.Contains("No se han encontrado resultados para la busqueda realizada", Vistos)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Limpiar_DejaLosCamposEnBlanco()
        Dim f As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Try
            ' Filters of each kind are filled in (text box, combo box, date and checked list) so
            ' that the clear step can be checked on all of them.
            Buscar(f, Sub(x)
                          Poner(x, "txtNumero", "A-001")
                          Poner(x, "txtFactura1", "83.2")
                          Poner(x, "cboMoneda", "USD")
                          Fecha(x, "TxtEmision1", #1/1/2024#)
                          Marcar(x, "lvwProveedores", "Papeleria Garcia")
                      End Sub)
            Ctl(Of TabControl)(f, "tabResultados").SelectTab(0)
            Pulsar(f, "btnLimpiarCamposBusqueda")
            Assert.Equal("", Ctl(Of TextBox)(f, "txtNumero").Text)
            Assert.Equal("", Ctl(Of TextBox)(f, "txtFactura1").Text)
            Assert.Equal("", Ctl(Of ComboBox)(f, "cboMoneda").Text)
            ' A single-space custom format is how a cleared date shows as blank.
            Assert.Equal(" ", Ctl(Of DateTimePicker)(f, "TxtEmision1").CustomFormat)
            Assert.Empty(Ctl(Of ListView)(f, "lvwProveedores").CheckedItems)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Seleccionar_ListaAdjuntosYMuestraElXml()
        Dim f As FrmExplorador = ConFacturas()
        Try
            Dim facturas As ListView = Ctl(Of ListView)(f, "LvFacturas")
            Dim adjuntos As ListView = Ctl(Of ListView)(f, "LvAdjuntos")
            ' Elegir matches either the row text or its second column, so invoices are found by
            ' number and attachments by name.
            Elegir(facturas, "1001")
            Assert.Equal({"Albaran", "Pedido"}, Textos(adjuntos, 1).OrderBy(Function(n) n).ToArray())
            ' Column 10 of the invoice row holds the document path that the form keeps as
            ' UltimoFicheroSeleccionado.
            Assert.Equal(facturas.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "1001").SubItems(10).Text, Miembro(f, "UltimoFicheroSeleccionado"))
            Elegir(adjuntos, "Pedido")
            Dim pedido As String = adjuntos.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(1).Text = "Pedido").SubItems(2).Text
            ' The preview of an XML attachment is written next to it, named visor_ followed by the
            ' file name and .html.
            Dim html As String = Path.Combine(Path.GetDirectoryName(pedido), "visor_pedido1001.xml.html")
            Assert.Contains("Papel A4", File.ReadAllText(html))
            Elegir(facturas, "1002")
            ' 1002 has no attachments in the sample, so its selection empties the attachment list.
            Assert.Empty(adjuntos.Items)
            Assert.True(Ctl(Of Button)(f, "BtnAbrirXml").Visible)
            ' The preview of 1002's XML document lands in the same folder as 1001's pedido, and
            ' Single requires exactly one such file.
            Assert.Contains("1002", File.ReadAllText(Directory.GetFiles(Path.GetDirectoryName(pedido), "visor_factura1002.xml.html").Single()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub MarcarTodo_MarcaYDesmarcaCadaLista()
        Dim f As FrmExplorador = ConFacturas()
        Try
            Dim facturas As ListView = Ctl(Of ListView)(f, "LvFacturas")
            Pulsar(f, "BtnSel")
            ' The sample file holds three invoices, so BtnSel checking all of them gives 3.
            Assert.Equal(3, facturas.CheckedItems.Count)
            Pulsar(f, "BtnNotSel")
            Assert.Empty(facturas.CheckedItems)
            ' One invoice is checked so the attachment list has rows; DoEvents lets the check's
            ' events run before BtnSelAdj.
            facturas.Items(0).Checked = True
            Application.DoEvents()
            Dim adjuntos As ListView = Ctl(Of ListView)(f, "LvAdjuntos")
            Pulsar(f, "BtnSelAdj")
            Assert.Equal(adjuntos.Items.Count, adjuntos.CheckedItems.Count)
            Pulsar(f, "BtnNotSelAdj")
            Assert.Empty(adjuntos.CheckedItems)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Ordenar_PorFechaNumeroYTexto()
        Dim f As FrmExplorador = ConFacturas()
        Try
            Dim facturas As ListView = Ctl(Of ListView)(f, "LvFacturas")
            Dim ordenar = Function(columna As Integer) As String()
                              ' OnColumnClick is protected and is invoked through Llamar;
                              ' ColumnClickEventArgs is its exact parameter type.
                              Llamar(facturas, "OnColumnClick", New ColumnClickEventArgs(columna))
                              Return Textos(facturas)
                          End Function
            Assert.Equal({"1003", "1001", "1002"}, ordenar(2))
            ' Clicking the same column a second time reverses the previous order.
            Assert.Equal({"1002", "1001", "1003"}, ordenar(2))
            Assert.Equal({"1001", "1002", "1003"}, ordenar(5))
            Assert.Equal({"1003", "1002", "1001"}, ordenar(5))
            Assert.Equal({"1001", "1002", "1003"}, ordenar(8))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Fechas_ClicPoneHoyYClicDerechoOEscapeLaBorran()
        Dim f As FrmExplorador = AbrirPrograma()
        Try
            Dim d As DateTimePicker = Ctl(Of DateTimePicker)(f, "TxtEmision1")
            ' The arguments are button, click count, x, y and wheel delta; a left press must set
            ' today's date and the Short format.
            Llamar(d, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.Equal(DateTimePickerFormat.Short, d.Format)
            Assert.Equal(Date.Today, d.Value.Date)
            ' A right press must blank the date by switching back to Custom format.
            Llamar(d, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Assert.Equal(DateTimePickerFormat.Custom, d.Format)
            d.Format = DateTimePickerFormat.Short
            ' ChrW(27) is the Escape key, which must blank the date like the right click does.
            Llamar(d, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
            Assert.Equal(" ", d.CustomFormat)
            Assert.Equal(DateTimePickerFormat.Custom, d.Format)
            d.Format = DateTimePickerFormat.Short
            ' Down is not a clearing key and leaves the date set, while Delete clears it.
            Llamar(d, "OnKeyDown", New KeyEventArgs(Keys.Down))
            Assert.Equal(DateTimePickerFormat.Short, d.Format)
            Llamar(d, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal(DateTimePickerFormat.Custom, d.Format)
            Dim facturas As ListView = Ctl(Of ListView)(f, "LvFacturas")
            ' Tab 1 is shown so the invoice list is laid out, and widening the form forces a
            ' resize.
            Ctl(Of TabControl)(f, "tabResultados").SelectTab(1)
            f.Width = 1800
            Application.DoEvents()
            Assert.True(facturas.Width > 700)
            ' Column 2 is expected to take 6/30 of the list width, give or take 6 pixels; for a
            ' width of 1000 this gives 6000 \ 30 = 200, so 194 to 206.
            Assert.InRange(facturas.Columns(2).Width, facturas.Width * 6 \ 30 - 6, facturas.Width * 6 \ 30 + 6)
        Finally
            f.Close()
        End Try
    End Sub

End Class
