Imports ClosedXML.Excel

''' <summary>
''' The list and viewer buttons on the sample file, with the invoices checked as a user checks them.
''' </summary>
Public Class PruebasAcciones

    <Fact>
    Sub Exportar_EscribeUnaFilaPorImpuestoYLasSumas()
        ' The GUID in the name gives each run its own workbook path in the temp folder, so no
        ' earlier export sits there when the save dialog is answered.
        Dim destino As String = Path.Combine(Path.GetTempPath(), "Facturas" & Guid.NewGuid().ToString("N") & ".xlsx")
        ' ConFacturas checks only 1001 and 1002, so 1003 must not appear in the exported rows.
        Dim f As FrmExplorador = ConFacturas("1001", "1002")
        Try
            ' The answer is queued before the click because PerformClick blocks while the modal
            ' save dialog is open; the Ayudas timer fills in the path and presses Save.
            Responder(ElegirFichero(destino))
            Pulsar(f, "BtnExportar")
            Using libro As New XLWorkbook(destino)
                Dim hoja As IXLWorksheet = libro.Worksheet(1)
                Assert.Equal("Listado de Facturas", hoja.Cell("B1").GetString())
                Assert.Equal("Base Imp.", hoja.Cell(4, 9).GetString())
                ' Rows 5 to 7 hold one row per tax line, so 1001 appears twice and 1002 once;
                ' TrimStart drops a leading apostrophe so the number is compared as text whether
                ' or not the cell carries that prefix.
                Assert.Equal({"1001", "1001", "1002"}, {5, 6, 7}.Select(Function(r) hoja.Cell(r, 2).GetString().TrimStart("'"c)).ToArray())
                ' An empty row 8 shows that nothing from unchecked invoices follows the three tax
                ' rows.
                Assert.True(hoja.Cell(8, 2).IsEmpty())
                ' Row 13 holds the column sums; 350 is the sum of the two checked bases, 150 for
                ' 1001 and 200 for 1002, as loaded in PruebasCarga.
                Assert.Equal(350.0, hoja.Cell(13, 9).GetDouble())
                Assert.Equal(68.0, hoja.Cell(13, 11).GetDouble())
                ' Fractional totals are compared to six decimal places, so binary rounding in the
                ' sum does not fail the check.
                Assert.Equal(10.4, hoja.Cell(13, 13).GetDouble(), 6)
                Assert.Equal(30.0, hoja.Cell(13, 16).GetDouble())
                Assert.Equal(574.4, hoja.Cell(13, 17).GetDouble(), 6)
            End Using
        Finally
            ' The finally block closes the form and removes the workbook even when an assertion
            ' fails; File.Delete does nothing if the export never wrote the file.
            f.Close()
            File.Delete(destino)
        End Try
    End Sub

    <Fact>
    Sub AccionesSinMarcar_PidenSeleccionar()
        ' With no numbers given, ConFacturas leaves every invoice unchecked, which is the case
        ' under test.
        Dim f As FrmExplorador = ConFacturas()
        Try
            ' No answers are queued, so the timer closes each message box with its last button and
            ' records its text in Vistos.
            For Each boton As String In {"BtnExportar", "BtnGrabar", "BtnEnviar", "BtnImprimir", "BtnFirma"}
                Pulsar(f, boton)
            Next
            ' Each of the five buttons must raise its own prompt; a button that acted without one
            ' would leave the count short.
            Assert.Equal(5, Vistos.Where(Function(v) v.StartsWith("Es necesario seleccionar")).Count())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Grabar_CopiaDocumentosYAdjuntosMarcados()
        ' A fresh, empty folder is created up front, so the first save finds no existing files and
        ' raises no overwrite prompts.
        Dim carpeta As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Grabar" & Guid.NewGuid().ToString("N"))).FullName
        Dim f As FrmExplorador = ConFacturas("1001", "1002")
        Try
            ' Checking the attachments of the checked invoice makes the save include the albaran
            ' and pedido of 1001 alongside the two invoice documents.
            Pulsar(f, "BtnSelAdj")
            Responder(ElegirCarpeta(carpeta))
            Pulsar(f, "BtnGrabar")
            Dim esperados As String() = {"albaran1001.pdf", "factura1001.pdf", "factura1002.xml", "pedido1001.xml"}
            ' The names are sorted before comparison because file system order is not defined; the
            ' expected array is already in that order.
            Assert.Equal(esperados, Directory.GetFiles(carpeta).Select(Function(r) Path.GetFileName(r)).OrderBy(Function(n) n).ToArray())
            Assert.Contains("Se han exportado los ficheros Seleccionados", Vistos)
            ' Overwriting one copy with other text lets the next save show whether a Yes answer
            ' really replaced the file.
            File.WriteAllText(Path.Combine(carpeta, "factura1002.xml"), "otro")
            ' Answers are consumed in queue order: the folder first, then one for each
            ' existing-file prompt. The check on factura1002.xml below holds only if the Yes
            ' reaches the prompt for that file.
            Responder(ElegirCarpeta(carpeta), ResponderMensaje("No"), ResponderMensaje("Yes"), ResponderMensaje("No"), ResponderMensaje("No"))
            Pulsar(f, "BtnGrabar")
            ' ResponderMensaje records each answered box in Vistos, so four matches mean one
            ' prompt for each of the four files already present.
            Assert.Equal(4, Vistos.Where(Function(v) v.StartsWith("El fichero Existe en el destino")).Count())
            Assert.Contains("1002", File.ReadAllText(Path.Combine(carpeta, "factura1002.xml")))
            ' A link to a missing folder in place of one attachment: its copy fails after the invoices.
            File.Delete(Path.Combine(carpeta, "albaran1001.pdf"))
            ' WaitForExit ensures the dangling link exists before the save starts.
            Process.Start("ln", "-s /nonexistent/albaran1001.pdf " & Path.Combine(carpeta, "albaran1001.pdf")).WaitForExit()
            ' This time only three answers are queued; any later box finds the queue empty and is
            ' closed by the timer, its text kept in Vistos.
            Responder(ElegirCarpeta(carpeta), ResponderMensaje("No"), ResponderMensaje("No"), ResponderMensaje("Yes"))
            Pulsar(f, "BtnGrabar")
            Assert.Contains("No se han exportado los ficheros Seleccionados", Vistos)
        Finally
            f.Close()
            ' Recursive delete removes the copies and the link together.
            Directory.Delete(carpeta, True)
        End Try
    End Sub

    <Fact>
    Sub Enviar_PasaLosFicherosMarcadosAlBorradorDeOutlook()
        ' The click writes the mail draft to Console.Out, so standard output is redirected into
        ' this writer to read the subject and attachments.
        Dim salida As New StringWriter()
        Dim consola As TextWriter = Console.Out
        Dim f As FrmExplorador = ConFacturas("1001", "1002")
        Try
            Pulsar(f, "BtnSelAdj")
            Console.SetOut(salida)
            Pulsar(f, "BtnEnviar")
            ' Output is restored right after the click so that xunit and later tests write to the
            ' real console.
            Console.SetOut(consola)
            Dim texto As String = salida.ToString()
            Assert.Contains("Subject: Envío de Ficheros de Conservación", texto)
            For Each nombre As String In {"factura1001.pdf", "factura1002.xml", "albaran1001.pdf", "pedido1001.xml"}
                ' Regex.Escape makes the dots in the file names match only a literal dot.
                Assert.Matches("Attachment: .*" & Text.RegularExpressions.Regex.Escape(nombre), texto)
            Next
        Finally
            ' Restoring again here covers a click that threw before the earlier restore ran.
            Console.SetOut(consola)
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Imprimir_InformaDeCadaDocumento()
        Dim f As FrmExplorador = ConFacturas("1001", "1002")
        Try
            Pulsar(f, "BtnImprimir")
            ' For a VentanaMensajes, TextoDe stores its title, a line feed and then the message,
            ' so StartsWith tests the window title; Single requires exactly one report window.
            Dim informe As String = Vistos.Single(Function(v) v.StartsWith("Resultado de Impresion"))
            Assert.Contains("Documento: factura1001.pdf", informe)
            Assert.Contains("Documento: factura1002.xml", informe)
            Assert.Contains("Finalizado proceso impresión", informe)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub ValidarFirmas_DistingueValidaEInvalida()
        Dim f As FrmExplorador = ConFacturas("1002", "1003")
        Try
            Pulsar(f, "BtnFirma")
            Dim informe As String = Vistos.Single(Function(v) v.StartsWith("Resultado de Validación de Firmas"))
            ' The text between the two headings is the section for 1002. This assumes 1002 is
            ' reported before 1003; if either heading is missing, IndexOf returns -1 and Substring
            ' throws.
            Dim valida As Integer = informe.IndexOf("* Documento: 1002")
            Dim invalida As Integer = informe.IndexOf("* Documento: 1003")
            Assert.Contains("[FIRMA DIGITAL VÁLIDA]", informe.Substring(valida, invalida - valida))
            Assert.Contains("CN=Certificado de Prueba", informe.Substring(valida, invalida - valida))
            Assert.Contains("[FIRMA DIGITAL INVÁLIDA]", informe.Substring(invalida))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Visor_CadaBotonLlegaAlVisor()
        Dim f As FrmExplorador = ConFacturas()
        Try
            ' Elegir selects the row with Focused and Selected set, as a click would, which loads
            ' that invoice into the viewer.
            Elegir(Ctl(Of ListView)(f, "LvFacturas"), "1001")
            Dim visor As GdPicture9.GdViewer = Ctl(Of GdPicture9.GdViewer)(f, "GdViewer")
            Pulsar(f, "BtnMano")
            Assert.Equal(GdPicture9.ViewerMouseMode.MouseModePan, visor.MouseMode)
            Pulsar(f, "BtnArea")
            Assert.Equal(GdPicture9.ViewerMouseMode.MouseModeAreaSelection, visor.MouseMode)
            Pulsar(f, "BtnPuntero")
            Assert.Equal(GdPicture9.ViewerMouseMode.MouseModeDefault, visor.MouseMode)
            ' The zoom is read after the mode buttons, so one step up followed by one step down
            ' must bring it back to this value.
            Dim zoom As Double = visor.Zoom
            Pulsar(f, "BtnMax")
            Assert.True(visor.Zoom > zoom)
            Pulsar(f, "BtnMenos")
            Assert.Equal(zoom, visor.Zoom, 6)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Abrir_EntregaElFicheroAlSistema()
        Dim f As FrmExplorador = ConFacturas()
        Try
            Elegir(Ctl(Of ListView)(f, "LvFacturas"), "1001")
            ' The count is taken before the clicks, and Skip then keeps only the entries the two
            ' opens add.
            Dim log As ClsNotificaciones = DirectCast(Miembro(f, "ClsLog"), ClsNotificaciones)
            Dim antes As Integer = log.Listado.Count
            Pulsar(f, "BtnAbrirPdf")
            Dim adjuntos As ListView = Ctl(Of ListView)(f, "LvAdjuntos")
            ' OnDoubleClick is protected, and Llamar finds it by the runtime types of its
            ' arguments: EventArgs.Empty is exactly EventArgs, which matches
            ' OnDoubleClick(EventArgs).
            adjuntos.Items(0).Selected = True
            Llamar(adjuntos, "OnDoubleClick", EventArgs.Empty)
            ' Mono refuses to shell-execute a document that is not a program ("Access denied"), so
            ' here the system's answer for each of the two files is what reaches the log.
            Assert.EndsWith("factura1001.pdf", CStr(Miembro(f, "UltimoFicheroSeleccionado")))
            ' One entry comes from BtnAbrirPdf and one from the attachment double-click.
            Assert.Equal(2, log.Listado.Skip(antes).Where(Function(l) l.Contains("StartWithShellExecuteEx")).Count())
            ' Any other recorded text, such as an error box from either open, fails the test.
            Assert.Empty(Vistos.Where(Function(v) Not v.StartsWith("RESULTADO")))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub ExtenderEIdioma_CambianLaVista()
        Dim f As FrmExplorador = ConFacturas()
        Try
            Dim division As SplitContainer = Ctl(Of SplitContainer)(f, "SplitContainer1")
            ' The second panel starts collapsed, and each press of BtnExtender toggles it.
            Assert.True(division.Panel2Collapsed)
            Pulsar(f, "BtnExtender")
            Assert.False(division.Panel2Collapsed)
            Pulsar(f, "BtnExtender")
            Assert.True(division.Panel2Collapsed)
            ' The designer keeps both language buttons hidden, so they are clicked through their event.
            Llamar(Ctl(Of Button)(f, "LgEN"), "OnClick", EventArgs.Empty)
            ' The label text shows that the whole form was retranslated, not just the button
            ' itself.
            Assert.Equal("Number", Ctl(Of Label)(f, "lblNumero").Text)
            Llamar(Ctl(Of Button)(f, "LgES"), "OnClick", EventArgs.Empty)
            Assert.Equal("Número", Ctl(Of Label)(f, "lblNumero").Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
