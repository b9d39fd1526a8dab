Imports System.Globalization
Imports System.Threading

''' <summary>
''' Rules and error paths of the library classes that the form relies on: conversions to SQL
''' text, the signature check, reading LibroRegistro.xml, extraction, working folders and the
''' connection.
''' </summary>
Public Class PruebasClases

    ''' <summary>
    ''' Unpacks the named archive from the Datos folder into a new temporary folder with a unique
    ''' name, fails the test if extraction reports False, and returns the folder, which the caller
    ''' must delete.
    ''' </summary>
    Private Shared Function Extraido(zip As String) As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "Pruebas" & Guid.NewGuid().ToString("N"))
        Assert.True(ClsExtraer.Extraer(Path.Combine(Datos, zip), carpeta))
        Return carpeta
    End Function

    <Fact>
    Sub Conversiones_SiguenLaCulturaYDejanElTextoSeguro()
        Dim cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The test switches to es-ES so that comma decimals and dd/MM/yyyy dates are parsed by
        ' that culture; the Finally block restores the previous culture so other tests are not
        ' affected.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        Try
            ' An apostrophe becomes an acute accent, and applying the conversion a second time
            ' changes nothing more.
            Assert.Equal("O´Neil", ClsConversiones.CadenaToSQL("O'Neil"))
            Assert.Equal(ClsConversiones.CadenaToSQL("O'Neil"), ClsConversiones.CadenaToSQL(ClsConversiones.CadenaToSQL("O'Neil")))
            Assert.Null(ClsConversiones.CadenaToSQL(Nothing))
            ' Under es-ES, "1.234,5" has a dot as the group separator and a comma as the decimal
            ' mark, so it reads as 1234.5 and is written with a dot.
            Assert.Equal("1234.5", ClsConversiones.DecimalesToSQL("1.234,5"))
            Assert.Equal("2.25", ClsConversiones.DecimalesToSQL(2.25D))
            ' The date 15/01/2024 is rewritten as year, month and day with no separators.
            Assert.Equal("20240115", ClsConversiones.FormatoFecha("15/01/2024", ClsConversiones.SalidaFecha.FechaDb))
            ' Amounts are rounded to two decimals, so 10.456 becomes 10.46.
            Assert.Equal(10.46D, ClsConversiones.FormatoMoneda(10.456))
            ' DBNull and an empty string both give zero rather than an error.
            Assert.Equal(0D, ClsConversiones.FormatoMoneda(DBNull.Value))
            Assert.Equal(0D, ClsConversiones.FormatoMoneda(""))
        Finally
            Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Fact>
    Sub Firma_ValidaSoloElDocumentoFirmadoSinCambios()
        ' Two archives are extracted, and both folders are removed in the Finally block even if an
        ' assertion fails.
        Dim bueno As String = Extraido("Conservacion.zip")
        Dim alterado As String = Extraido("ConservacionAlterada.zip")
        Try
            Dim firma As New ValidarFirma()
            Assert.True(firma.CheckFirma(Path.Combine(bueno, "LibroRegistro.xml")))
            ' After the signed book is altered it no longer validates, and an unsigned XML file or
            ' a PDF gives False instead of throwing.
            Assert.False(firma.CheckFirma(Path.Combine(alterado, "LibroRegistro.xml")))
            Assert.False(firma.CheckFirma(Path.Combine(bueno, "pedido1001.xml")))
            Assert.False(firma.CheckFirma(Path.Combine(bueno, "factura1001.pdf")))
        Finally
            Directory.Delete(bueno, True)
            Directory.Delete(alterado, True)
        End Try
    End Sub

    <Fact>
    Sub LibroRegistro_SeLeeYUnFicheroQueNoLoEsDaFalse()
        Dim carpeta As String = Extraido("Conservacion.zip")
        Try
            ' The book is passed by reference and filled in only when the read succeeds.
            Dim libro As Facturas = Nothing
            Assert.True(ClsDescerializar.DeserializarFichero(libro, Path.Combine(carpeta, "LibroRegistro.xml")))
            Assert.Equal("Empresa Emisora SL", libro.Emisor.NombreEmisor)
            Assert.Equal(3, libro.Factura.Length)
            Assert.Equal("Profesional", libro.Factura(0).IRPF.Clase)
            Assert.Equal(15D, libro.Factura(0).IRPF.Cuota)
            Assert.Equal(2, libro.Factura(0).Impuestos.Length)
            Dim anterior As Facturas = libro
            ' A file that is not a book gives False and leaves the earlier result untouched, as
            ' the next assertion checks.
            Assert.False(ClsDescerializar.DeserializarFichero(libro, Path.Combine(carpeta, "factura1001.pdf")))
            Assert.Same(anterior, libro)
            ' A file that is not an archive makes extraction return False.
            Assert.False(ClsExtraer.Extraer(Path.Combine(carpeta, "factura1001.pdf"), Path.Combine(carpeta, "otra")))
        Finally
            Directory.Delete(carpeta, True)
        End Try
    End Sub

    <Fact>
    Sub Directorios_SeBorranUnoOTodosLosRecordados()
        ' The root folder does not exist yet; adding a working folder creates it along with its
        ' parents.
        Dim raiz As String = Path.Combine(Path.GetTempPath(), "Pruebas" & Guid.NewGuid().ToString("N"))
        Dim directorios As New ClsDirectorios()
        Assert.True(directorios.AgregarDirectorioTrabajo(Path.Combine(raiz, "a")))
        Assert.True(directorios.AgregarDirectorioTrabajo(Path.Combine(raiz, "b")))
        Assert.True(directorios.AgregarDirectorioTrabajo(Path.Combine(raiz, "c")))
        directorios.BorrarDirectorioTrabajo(Path.Combine(raiz, "a"))
        Assert.Equal({"b", "c"}, Directory.GetDirectories(raiz).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n).ToArray())
        ' Only the remembered subfolders are removed, so the root is left empty and can be deleted
        ' without recursion.
        directorios.BorrarDirectoriosTrabajo()
        Assert.Empty(Directory.GetDirectories(raiz))
        Directory.Delete(raiz)
    End Sub

    <Fact>
    Sub Conexion_CuentaFilasYGuardaElError()
        ' The tables are created if missing and then emptied, so the counts below start at zero.
        Assert.True(ClsTablas.CrearTablasSiNoExisten())
        Assert.True(ClsTablas.LimpiarTablas())
        Dim conexion As New AccesoDatos.LocalDB()
        Try
            ' The call returns the number of affected rows, which is zero on an empty table.
            Assert.Equal(0, conexion.EjecutaConsulta("UPDATE Facturas SET Concepto = Concepto"))
            Assert.Equal(0L, ClsTablas.TotalFacturasDb())
            ' A query on an unknown column throws, and the database message naming that column is
            ' kept in UltimoError.
            Assert.ThrowsAny(Of Exception)(Function() conexion.EjecutaConsultaReader("SELECT NoExiste FROM Facturas"))
            Assert.Contains("NoExiste", conexion.UltimoError)
        Finally
            conexion.Dispose()
        End Try
    End Sub

End Class
