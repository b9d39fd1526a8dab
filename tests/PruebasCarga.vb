''' <summary>
''' Start, opening conservation files, new process, removing opened files and closing, through the
''' program's own form against the SqlLocalDB stand-in.
''' </summary>
Public Class PruebasCarga

    ''' <summary>
    ''' These five tables must be empty after start, after a failed load and after the opened files
    ''' are removed.
    ''' </summary>
    Private Shared ReadOnly Tablas As String() = {"Facturas", "Impuestos", "Monedas", "Ficheros", "Adjuntos"}

    <Fact>
    Sub Inicio_CreaLasTablasVaciasTraduceYLlenaLosCombos()
        Dim f As FrmExplorador = AbrirPrograma()
        Try
            For Each tabla As String In Tablas
                ' count(*) is the first column of the single row; Convert.ToInt64 accepts whatever
                ' integer type the provider returns.
                Assert.Equal(0L, Convert.ToInt64(Filas("SELECT count(*) FROM " & tabla)(0)(0)))
            Next
            Assert.Equal("Número", Ctl(Of Label)(f, "lblNumero").Text)
            ' The list of five operators is checked again after BtnNuevo, which must not empty it.
            Assert.Equal({"=", ">", "<", "<>", "Like"}, Ctl(Of ComboBox)(f, "cmbFactura0").Items.Cast(Of String)().ToArray())
            Assert.Equal(4, Ctl(Of ComboBox)(f, "cboIvas0").Items.Count)
            ' EjecutarConsultar is called directly with a command, its arguments and the text to
            ' look for; it must succeed for the named instance and fail for an instance that does
            ' not exist.
            Assert.True(CBool(Llamar(f, "EjecutarConsultar", "SqlLocalDB.exe", "info MSSQLLocalDB", "nombre:", "")))
            Assert.False(CBool(Llamar(f, "EjecutarConsultar", "SqlLocalDB.exe", "info OtraInstancia", "nombre:", "")))
            ' A normal start raises no message box or result window.
            Assert.Empty(Vistos)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub AbrirFichero_CargaFacturasImpuestosMonedasYAdjuntos()
        Dim f As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Try
            Assert.Contains(Vistos, Function(v) v.Contains("FICHEROS PROCESADOS") AndAlso v.Contains("Conservacion.zip"))
            Dim facturas = Filas("SELECT NumArchivo, NumeroFactura, FechaEmision, BImponible, Entidad, Tipo FROM Facturas ORDER BY NumArchivo")
            Assert.Equal({"1001", "1002", "1003"}, facturas.Select(Function(r) r(0).ToString()).ToArray())
            Assert.Equal("A-001", facturas(0)(1))
            ' Dates are stored as a yyyymmdd number, so 15 January 2024 is 20240115.
            Assert.Equal(20240115L, Convert.ToInt64(facturas(0)(2)))
            Assert.Equal({150.0, 200.0, 300.0}, facturas.Select(Function(r) Convert.ToDouble(r(3))).ToArray())
            Assert.Equal("Papeleria Garcia", facturas(0)(4))
            Assert.Equal({"Recibida", "Emitida", "Recibida"}, facturas.Select(Function(r) r(5).ToString()).ToArray())
            Assert.Equal(4, Filas("SELECT * FROM Impuestos").Count)
            Dim moneda = Filas("SELECT NumArchivo, Moneda, ImporteOriginal, FechaCambio FROM Monedas").Single()
            ' Every column is compared as text, including the amount and the exchange date.
            Assert.Equal({"1002", "USD", "270", "10/02/2024"}, moneda.Select(Function(v) v.ToString()).ToArray())
            Dim adjuntos = Filas("SELECT Nombre, Ruta FROM Adjuntos ORDER BY Nombre")
            Assert.Equal({"Albaran", "Pedido"}, adjuntos.Select(Function(r) r(0).ToString()).ToArray())
            Assert.EndsWith("albaran1001.pdf", adjuntos(0)(1).ToString())
            ' The pedido path points to a file that exists on disk after extraction.
            Assert.True(File.Exists(adjuntos(1)(1).ToString()))
            Assert.Equal({"Conservacion.zip"}, Textos(Ctl(Of ListView)(f, "LvFicherosAbiertos")))
            Assert.Equal({"Consultores Ruiz", "Papeleria Garcia", "Transportes Lopez"}, Textos(Ctl(Of ListView)(f, "lvwProveedores")))
            ' Both sides are sorted, so the order of the tax list does not matter.
            Assert.Equal({"IVA", "IGIC"}.OrderBy(Function(s) s), Textos(Ctl(Of ListView)(f, "lvwImpuestos")).OrderBy(Function(s) s))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub AbrirFichero_AlteradoONoZip_FallaSinDejarFilasNiCarpeta()
        Dim noZip As String = Path.Combine(Datos, "NoEsZip.zip")
        ' A text file under a .zip name must be rejected; it is deleted in the finally block.
        File.WriteAllText(noZip, "esto no es un zip")
        Dim f As FrmExplorador = AbrirConFicheros("ConservacionAlterada.zip", "NoEsZip.zip")
        Try
            Dim resultado As String = Vistos.Single(Function(v) v.Contains("FICHEROS NO PROCESADOS"))
            Assert.Contains("ConservacionAlterada.zip", resultado)
            Assert.Contains("NoEsZip.zip", resultado)
            ' With every "NO PROCESADOS" phrase removed, no "PROCESADOS" heading may remain, so
            ' neither file counts as processed.
            Assert.DoesNotContain("FICHEROS PROCESADOS", resultado.Replace("FICHEROS NO PROCESADOS", ""))
            ' With Cancelar set, ProcesarFichero must return False even for the valid sample, so
            ' nothing gets loaded.
            f.Cancelar = True
            Assert.False(CBool(Llamar(f, "ProcesarFichero", Path.Combine(Datos, "Conservacion.zip"))))
            For Each tabla As String In Tablas
                Assert.Empty(Filas("SELECT * FROM " & tabla))
            Next
            Assert.Empty(Ctl(Of ListView)(f, "LvFicherosAbiertos").Items)
            ' Each load extracts into a subfolder of EdasConsulta in the temp folder; failed loads
            ' must leave none behind.
            Assert.Empty(Directory.GetDirectories(Path.Combine(Path.GetTempPath(), "EdasConsulta")))
        Finally
            f.Close()
            File.Delete(noZip)
        End Try
    End Sub

    <Fact>
    Sub NuevoProceso_VaciaTablasYListas()
        Dim f As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Try
            Pulsar(f, "BtnNuevo")
            Assert.Empty(Filas("SELECT * FROM Facturas"))
            Assert.Empty(Ctl(Of ListView)(f, "lvwProveedores").Items)
            Assert.Empty(Ctl(Of ListView)(f, "LvFacturas").Items)
            Assert.Equal(5, Ctl(Of ComboBox)(f, "cmbFactura0").Items.Count)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub QuitarFicheros_BorraSusFilasYSuCarpeta()
        Dim f As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Try
            Dim abiertos As ListView = Ctl(Of ListView)(f, "LvFicherosAbiertos")
            ' The second column of the opened-file row holds the folder the file was extracted to.
            Dim carpeta As String = abiertos.Items(0).SubItems(1).Text
            Assert.True(Directory.Exists(carpeta))
            ' Tab 2 holds the removal buttons, which Pulsar needs to be able to select.
            Ctl(Of TabControl)(f, "tabResultados").SelectTab(2)
            Pulsar(f, "BtnSelTodosQuitar")
            Assert.True(abiertos.Items(0).Checked)
            Pulsar(f, "BtnQuitarSeleccion")
            Assert.Empty(abiertos.Items)
            Assert.False(Directory.Exists(carpeta))
            For Each tabla As String In Tablas
                Assert.Empty(Filas("SELECT * FROM " & tabla))
            Next
            Assert.Empty(Ctl(Of ListView)(f, "lvwProveedores").Items)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub Cerrar_SeRechazaMientrasCargaYBorraLasCarpetasAlCerrar()
        Dim f As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Dim carpeta As String = Ctl(Of ListView)(f, "LvFicherosAbiertos").Items(0).SubItems(1).Text
        ' While Buscar is true, the form must refuse to close and show a message, which the timer
        ' records and dismisses.
        f.Buscar = True
        f.Close()
        Assert.True(f.Visible)
        Assert.Contains(Vistos, Function(v) v.StartsWith("No puede cerrar"))
        f.Buscar = False
        f.Close()
        ' The test has no finally block because the second Close disposes the form.
        Assert.True(f.IsDisposed)
        Assert.False(Directory.Exists(carpeta))
    End Sub

    <Fact>
    Sub PrimerInicioSinLocalDB_PreguntaYAlResponderNoTermina()
        Dim inicio As New ProcessStartInfo("mono", "ConsultaFicherosConservacion.exe") With {
            .UseShellExecute = False, .RedirectStandardError = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        ' PATH is cut down to the system folders so the program starts as if LocalDB were absent,
        ' which makes it ask the install question.
        inicio.EnvironmentVariables("PATH") = "/usr/bin:/bin"
        Using programa As Process = Process.Start(inicio)
            ' xdotool waits until a visible window named exactly "No" appears and prints its id;
            ' timeout ends the wait after 60 seconds, leaving an empty line.
            Dim buscar As Process = Process.Start(New ProcessStartInfo("timeout", "60 xdotool search --sync --onlyvisible --name ^No$") With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
            Dim boton As String = buscar.StandardOutput.ReadLine()
            Assert.False(String.IsNullOrEmpty(boton), "the install question was not shown")
            ' The click lands at 20,10 inside the No button window.
            Process.Start("xdotool", "mousemove --window " & boton & " 20 10 click 1").WaitForExit()
            ' After No, the program must end within 30 seconds; Kill stops it otherwise, so it
            ' does not outlive the test.
            Assert.True(programa.WaitForExit(30000))
            If Not programa.HasExited Then programa.Kill()
        End Using
    End Sub

End Class
