Imports System.IO
Imports System.Text
Imports ConsultaFicherosConservacionClases

Partial Public Class FrmExplorador
    Inherits Form

#Region "Metodos privados"
    ''' <summary>
    ''' Returns Path.Combine(Base, Relativa) only when its full path is Base itself or lies under
    ''' it, and Nothing otherwise. Both sides are made absolute, stripped of trailing separators and
    ''' compared without regard to case. Example: Base "C:\T\p1" with "a\b.pdf" gives
    ''' "C:\T\p1\a\b.pdf", while "..\x.pdf" resolves to "C:\T\x.pdf" and gives Nothing.
    ''' </summary>
    Private Shared Function RutaDentroDe(Base As String, Relativa As String) As String
        Dim Combinada As String = IO.Path.Combine(Base, Relativa)
        ' Trimming the trailing separator lets "C:\T\p1\" and "C:\T\p1" count as the same root.
        Dim Raiz As String = IO.Path.GetFullPath(Base).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        Dim Completa As String = IO.Path.GetFullPath(Combinada).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        ' The prefix test appends a separator so that a sibling such as "C:\T\p10" does not pass
        ' as inside "C:\T\p1". A rooted Relativa makes Path.Combine return Relativa alone, so it
        ' only passes if it already lies under Base.
        If String.Equals(Completa, Raiz, StringComparison.OrdinalIgnoreCase) OrElse
           Completa.StartsWith(Raiz & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
            Return Combinada
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads one archive into the database. The file is copied and extracted into a folder for this
    ''' process, its signature is checked and it is deserialized. Each invoice is then inserted with
    ''' its taxes, currency and attachments. On any exception, including a cancel, everything stored
    ''' under this process identifier is removed along with its folder, and the file is listed in
    ''' the error log. It returns False in that case.
    ''' </summary>
    Private Function ProcesarFichero(Ruta As String) As Boolean
        ClsLog.Notificacion("Abrir Fichero Conservación", Ruta)
        ' Every row inserted below carries this identifier, and the catch deletes by it. It must
        ' be renewed for each file so that a failure rolls back only this file's rows.
        _Identificador = ClsProceso.IdProcesoNuevo()
        Dim UltimoPaso As New StringBuilder
        Dim Moneda As New ClsMoneda
        Dim Factura As New ClsFactura
        Dim Impuesto As New ClsImpuesto
        Dim Facturas As New Facturas
        Dim NombreFichero As String = Path.GetFileName(Ruta)
        ' The working copy in the temp folder that extraction reads. It is deleted after a
        ' successful extraction, or by the catch if it still exists.
        Dim RutaFichero As String = IO.Path.Combine(_DirectorioTemp, NombreFichero)
        ' Each file gets its own subfolder of the temp folder, named by the process identifier.
        ' The failure path deletes this folder as a whole.
        Dim RutaProceso As String = IO.Path.Combine(_DirectorioTemp, _Identificador)
        Dim DatosExpediente As String = Path.Combine(RutaProceso, _Config_LibroNombre)
        Dim PorcCarga As String = Nothing
        Dim Firma As String = String.Empty
        Dim FacturaValida As Boolean = False
        Dim RutaFicheros As String = Path.GetDirectoryName(Ruta)
        Dim NumFactura As Long = 0
        ' Stores the source folder so the next open dialog in AbrirFicheros starts there.
        SetUltimaRutaUsada(RutaFicheros)
        ClsLog.Notificacion(_translator.Traduce(ClsLg.V._ClsLogMsg_ProcesarFichero), NombreFichero,
                    DatosExpediente, _Identificador)

        Try

            Mensaje("Copiando Fichero al Directorio de trabajo")
            FacturaValida = CopiarAlDirectorioTrabajo(Ruta)
            ClsLog.Notificacion("Copiar Fichero al directorio de trabajo", FacturaValida)
            If (Not FacturaValida) Then
                ClsLog.Notificacion("Fichero no copiado al directorio de trabajo", FacturaValida)
                Throw New Exception(_translator.Traduce(ClsLg.V._Error_CopiarFichero))
            End If
            ' UltimoPaso holds the last step marker reached. The catch writes it to the log to
            ' show how far processing got before the failure.
            Centinela(UltimoPaso, "PF001")
            ' Requires the process folder to be longer than the temp folder path, so it is a
            ' subfolder and never the temp folder itself, which the catch would otherwise delete.
            If (Not (RutaProceso.Length() > _DirectorioTemp.Length())) Then
                Throw New Exception(_translator.Traduce(ClsLg.V._Error_RutaProcesoRutaDirectorio))
            End If
            Centinela(UltimoPaso, "PF002")
            If (Not ClsDirectorios.AgregarDirectorioTrabajo(RutaProceso)) Then
                Throw New Exception(_translator.Traduce(ClsLg.V._Error_AgregarRutaDirectorio))
            End If
            Centinela(UltimoPaso, "PF003")
            ClsLog.Notificacion("Directorio Temporal", _DirectorioTemp)
            ClsLog.Notificacion("Ruta Proceso", RutaProceso)
            Mensaje("Preparando Descompresión...")

            ' The working copy is deleted only after a successful extraction. On failure it stays
            ' until the catch removes it.
            If (ClsExtraer.Extraer(RutaFichero, RutaProceso)) Then
                ClsLog.Notificacion("Extración Realizada", RutaFichero, RutaProceso)
                File.Delete(RutaFichero)
            Else
                ClsLog.Notificacion("Error de Extración", RutaFichero, RutaProceso)
                Throw New Exception(_translator.Traduce(ClsLg.V._Error_DescomprimirDirectorio))
            End If
            Centinela(UltimoPaso, "PF004")
            ' ValidarFirma writes its text into Firma. On failure that text becomes the exception
            ' message. On success it is later split on commas into the OK log.
            If (Not ClsValidarFirma.ValidarFirma(DatosExpediente, Firma)) Then
                Throw New Exception(Firma)
            End If
            ClsLog.Notificacion("Validación de Firma", True)
            Centinela(UltimoPaso, "PF005")
            If (Not ClsDescerializar.DeserializarFichero(Facturas, DatosExpediente)) Then
                Throw New Exception(_translator.Traduce(ClsLg.V._Error_Descerializar))
            End If
            ClsLog.Notificacion("Descerializar Fichero", True)
            Centinela(UltimoPaso, "PF006")
            ClsLog.Notificacion("Inicio de Proceso - Carga de Facturas", True)

            ' Cancelar is checked before each invoice and each tax. The resulting
            ' OperationCanceledException takes the normal failure path, so a cancelled file is
            ' fully rolled back rather than partly loaded.
            For Each Item As FacturasFactura In Facturas.Factura
                If Cancelar Then Throw New OperationCanceledException()
                ' Factura and Impuesto are reused across invoices and reset each pass. Moneda is
                ' recreated, so currency values from the previous invoice cannot reach the
                ' NumArchivo > 0 test further down.
                Factura.Reset()
                Impuesto.Reset()
                Moneda = New ClsMoneda
                ' NumFactura counts from 1 once per pass, so NumFactura - 1 is the index of the
                ' current Item.
                NumFactura = NumFactura + 1
                ' The percentage uses Contador before it is incremented. Example: with Contador at
                ' 1 of 4 invoices, CInt(100 / 4) gives "25%".
                PorcCarga = CStr(CInt((Factura.Contador * 100) / Facturas.Factura.Count)) & "%"
                Factura.Contador = Factura.Contador + 1
                BarraProgreso(0, Facturas.Factura.Count, Factura.Contador, Ruta, PorcCarga)

                ' The issuer comes from the file-level Emisor, so every invoice in the file gets
                ' the same value. Commas are removed, and Nothing or a failed read becomes an
                ' empty string.
                Try : Factura.Emisor = String.Empty
                    Factura.Emisor = Facturas.Emisor.NombreEmisor
                    Factura.Emisor = Factura.Emisor.Replace(",", String.Empty)
                    If String.IsNullOrEmpty(Factura.Emisor) Then Factura.Emisor = String.Empty
                Catch ex As Exception
                    Factura.Emisor = String.Empty
                End Try

                ' Indexes the array by NumFactura - 1, which is the same element as Item.
                Try : Factura.Cif = Facturas.Factura(NumFactura - 1).Entidad.Cif
                Catch ex As Exception : Factura.Cif = String.Empty
                End Try

                Try
                    Factura.NumArchivo = Item.Id
                Catch ex As Exception
                    Factura.NumArchivo = 0
                End Try
                ' Each field is read in its own Try, so a missing element gives its default value
                ' and does not abort the invoice or the file.
                Try
                    Factura.ClaseIrpf = Item.IRPF.Clase
                Catch ex As Exception
                    Factura.ClaseIrpf = String.Empty
                End Try
                Try
                    Factura.TipoIRPF = Item.IRPF.Tipo
                Catch ex As Exception
                    Factura.TipoIRPF = String.Empty
                End Try
                Try
                    Factura.CuotaIrpf = Item.IRPF.Cuota
                Catch ex As Exception
                    Factura.CuotaIrpf = 0
                End Try
                ' Builds the date as year, month and day with two-digit month and day. Example:
                ' Dia 5 and Mes 3 give "03" and "05", so the text is the year followed by "0305".
                ' Text in this form sorts in date order.
                Try
                    Dim fmt As String = "{0:00}"
                    Dim Dia As String = String.Format(fmt, Item.FechaEmision.Dia)
                    Dim Mes As String = String.Format(fmt, Item.FechaEmision.Mes)
                    Dim Año As String = String.Format(fmt, Item.FechaEmision.Ano)
                    If Item.FechaEmision.Dia < 10 Then Dia = "0" & Item.FechaEmision.Dia
                    If Item.FechaEmision.Mes < 10 Then Mes = "0" & Item.FechaEmision.Mes
                    Factura.FechaEmision = Año & Mes & Dia
                Catch ex As Exception
                    Factura.FechaEmision = String.Empty
                End Try
                Try
                    Dim fmt As String = "{0:00}"
                    Dim Dia As String = String.Format(fmt, Item.FechaRecepcion.Dia)
                    Dim Mes As String = String.Format(fmt, Item.FechaRecepcion.Mes)
                    Dim Año As String = String.Format(fmt, Item.FechaRecepcion.Ano)
                    If Item.FechaRecepcion.Dia < 10 Then Dia = "0" & Item.FechaRecepcion.Dia
                    If Item.FechaRecepcion.Mes < 10 Then Mes = "0" & Item.FechaRecepcion.Mes
                    Factura.FechaRecepcion = Año & Mes & Dia
                Catch ex As Exception
                    Factura.FechaRecepcion = String.Empty
                End Try
                Try
                    Factura.ImporteTotal = Item.Total
                Catch ex As Exception
                    Factura.ImporteTotal = 0
                End Try
                Try
                    Factura.NumeroFactura = Item.Numero
                Catch ex As Exception
                    Factura.NumeroFactura = String.Empty
                End Try
                Try
                    ' A path containing a double backslash is kept as given. Any other path is
                    ' resolved inside the process folder, and If turns a result outside it
                    ' (Nothing) into an empty string.
                    If (Item.Fichero(0).ToString.Contains("\\")) Then
                        Factura.Fichero = Item.Fichero(0).ToString
                    Else
                        Factura.Fichero = If(RutaDentroDe(RutaProceso, Item.Fichero(0).ToString()), String.Empty)
                    End If
                Catch ex As Exception
                    Factura.Fichero = String.Empty
                End Try
                Try
                    Factura.Entidad = Item.Entidad.Nombre & Space(1) & Item.Entidad.Apellidos
                Catch ex As Exception
                    Factura.Entidad = String.Empty
                End Try
                Try
                    ' The stored type is the translated label, not the enum value.
                    If (Item.Tipo = FacturasFacturaTipo.Emitida) Then
                        Factura.Tipo = _translator.Traduce(ClsLg.V._Tipo_Factura_Emitida)
                    Else
                        Factura.Tipo = _translator.Traduce(ClsLg.V._Tipo_Factura_Recibida)
                    End If
                Catch ex As Exception
                    Factura.Tipo = String.Empty
                End Try
                Try
                    Factura.Concepto = Item.Concepto
                Catch ex As Exception
                    Factura.Concepto = String.Empty
                End Try
                Try
                    Factura.NumArchivo = Item.NumArchivo
                Catch ex As Exception
                    Factura.NumArchivo = String.Empty
                End Try
                ' Any insert that fails throws, and the catch then removes every row already
                ' written for this file.
                Factura.NormalizarFactura()
                If Not InsertarFactura(Factura.Emisor, Factura.Cif,
                        Factura.NumArchivo,
                        Factura.ClaseIrpf, Factura.TipoIRPF,
                        Factura.CuotaIrpf,
                        Factura.FechaEmision,
                        Factura.FechaRecepcion,
                        Factura.ImporteTotal,
                        Factura.NumeroFactura,
                        Factura.Fichero,
                        Factura.Adjuntos,
                        Factura.NombreAdjuntos,
                        Factura.Entidad, Factura.Tipo, Factura.Concepto, Factura.NumeroFactura, RutaProceso, _Identificador) Then
                    Throw New Exception(_translator.Traduce(ClsLg.V._Error_InsertarFactura))
                End If
                '------------------------------------------------------------------------
                'GESTION DE LOS IMPUESTOS
                '------------------------------------------------------------------------
                If Item.Impuestos IsNot Nothing Then

                    ' baseImponible is zeroed for each invoice and sums the Base of each of its
                    ' taxes. A Base that fails to read adds nothing. Example: bases 100 and 50
                    ' give 150, which is then written back to the invoice.
                    Impuesto.Reset()
                    Impuesto.baseImponible = 0.0
                    For xy As Integer = 0 To Item.Impuestos.Length - 1
                        If Cancelar Then Throw New OperationCanceledException()
                        Try : Impuesto.NumArchivo = Factura.NumArchivo
                        Catch ex As Exception : Impuesto.NumArchivo = 0
                        End Try
                        Try : Impuesto.EmisorImp = Item.Impuestos(xy).Nombre
                        Catch ex As Exception : Impuesto.EmisorImp = String.Empty
                        End Try
                        Try : Impuesto.TipoImp = Item.Impuestos(xy).Tipo
                        Catch ex As Exception : Impuesto.TipoImp = 0
                        End Try
                        Try
                            Impuesto.BaseImp = Item.Impuestos(xy).Base
                            Impuesto.baseImponible = Impuesto.baseImponible + Impuesto.BaseImp
                        Catch ex As Exception
                            Impuesto.BaseImp = 0
                        End Try
                        Try : Impuesto.CtaIva = Item.Impuestos(xy).CuotaIva
                        Catch ex As Exception : Impuesto.CtaIva = 0
                        End Try
                        Try : Impuesto.Recargo = Item.Impuestos(xy).Recargo
                        Catch ex As Exception : Impuesto.Recargo = False
                        End Try
                        Try : Impuesto.CuotaReq = Item.Impuestos(xy).CuotaReq
                        Catch ex As Exception : Impuesto.CuotaReq = 0
                        End Try
                        Try : Impuesto.TipoRec = Item.Impuestos(xy).RecEq
                        Catch ex As Exception : Impuesto.TipoRec = 0
                        End Try
                        Impuesto.NormalizarImpuesto()
                        If Not InsertarImpuestos(Impuesto.NumArchivo, Impuesto.EmisorImp,
                        Impuesto.BaseImp, Impuesto.TipoImp,
                        Impuesto.Recargo, Impuesto.CtaIva,
                        Impuesto.CuotaReq, Impuesto.TipoRec, _Identificador) Then
                            Throw New Exception(_translator.Traduce(ClsLg.V._Error_InsertarImpuestos))
                        End If
                    Next

                    ' Only runs when the invoice has a tax list, so an invoice without taxes keeps
                    ' its stored base unchanged.
                    If Not ActualizarBaseImponible(Factura.NumArchivo, Impuesto.baseImponible) Then
                        Throw New Exception(_translator.Traduce(ClsLg.V._Error_ActualizarBaseImponible))
                    End If
                End If
                Centinela(UltimoPaso, "PF007")

                If (Item.Moneda IsNot Nothing) Then


                    ' If this read fails, NumArchivo keeps its value from the new ClsMoneda, and
                    ' the currency row is then skipped or inserted according to the test below.
                    Try
                        Moneda.NumArchivo = Factura.NumArchivo
                    Catch ex As Exception

                    End Try
                    Try
                        Moneda.Moneda = Item.Moneda.Moneda
                    Catch ex As Exception
                        Moneda.Moneda = String.Empty
                    End Try
                    Try
                        Moneda.ImporteOriginal = Item.Moneda.ImporteOriginal
                    Catch ex As Exception
                        Moneda.ImporteOriginal = 0
                    End Try
                    Try
                        Moneda.Cambio = Item.Moneda.Cambio
                    Catch ex As Exception
                        Moneda.Cambio = 0
                    End Try

                    Try
                        Dim fmt As String = "{0:00}"
                        Dim Dia As String = String.Format(fmt, Item.Moneda.FechaCambio.Dia)
                        Dim Mes As String = String.Format(fmt, Item.Moneda.FechaCambio.Mes)
                        Dim Año As String = String.Format(fmt, Item.Moneda.FechaCambio.Ano)
                        If Item.Moneda.FechaCambio.Dia < 10 Then Dia = "0" & Item.Moneda.FechaCambio.Dia
                        If Item.Moneda.FechaCambio.Mes < 10 Then Mes = "0" & Item.Moneda.FechaCambio.Mes
                        ' This date is stored as day/month/year with slashes, a different layout
                        ' from the invoice dates.
                        Moneda.FechaCambio = Dia & "/" & Mes & "/" & Año
                    Catch ex As Exception
                        Moneda.FechaCambio = String.Empty
                    End Try
                End If

                ' A currency row is written only when the invoice number is positive.
                If (Moneda.NumArchivo > 0) Then
                    If Not InsertarMoneda(Moneda.NumArchivo,
                        Moneda.Moneda, Moneda.ImporteOriginal, Moneda.Cambio, Moneda.FechaCambio, _Identificador) Then
                        Throw New Exception(_translator.Traduce(ClsLg.V._Error_InsertarMonedas))
                    End If
                End If

                Try
                    ' Array.IndexOf finds Item in the array by reference, so Facturas.Factura(X)
                    ' is Item itself.
                    Dim X = Array.IndexOf(Facturas.Factura, Item)
                    If Not IsNothing(Facturas.Factura(X).Adjuntos) Then
                        Dim Ficheros As String = Facturas.Factura(X).Adjuntos
                        Dim Nombres As String = Facturas.Factura(X).NombreAdjuntos.Replace("'", "")
                        ' Paths and names are both split on ";" and paired by position. Example:
                        ' "a.pdf;b.pdf" with names "A;B" pairs a.pdf with A. A name list shorter
                        ' than the path list throws on indexing, and that is caught below.
                        Dim arr As String() = Ficheros.Split(";")
                        Dim arrNames As String() = Nombres.Split(";")
                        Dim it As Integer = 0 : Dim Fichero As String = Nothing
                        For Each Fichero In arr
                            it += 1
                            Dim RutaAdjunto As String = RutaDentroDe(RutaProceso, Fichero)
                            ' An attachment is skipped when its path is blank, when it resolves
                            ' outside the process folder, or when its name is blank.
                            If Len(Trim(Fichero)) > 0 AndAlso RutaAdjunto IsNot Nothing AndAlso (Len(Trim(arrNames(it - 1)))) > 0 Then
                                SqlInsertarAdjunto(Item.NumArchivo, arrNames(it - 1),
                                        RutaAdjunto, _Identificador)
                            End If
                        Next Fichero
                    End If
                Catch ex As Exception
                    ' Any attachment failure is replaced by a generic error, and the outer catch
                    ' then rolls back the whole file.
                    Throw New Exception(_translator.Traduce(ClsLg.V._Error_InsertarAdjuntos))
                End Try
            Next
            Centinela(UltimoPaso, "PF008")
            ' Reached only after every invoice was stored, so a file is registered as opened only
            ' after a complete load.
            AgregarFicheroAbierto(NombreFichero, RutaProceso, _Identificador)
            Centinela(UltimoPaso, "PF009")
            ' Adds an entry to the OK log: the file name, each comma-separated part of the
            ' signature text, and a blank line. CargarMensajes later shows this log and resets it.
            LogFicherosOk.Notificacion("*" & Space(1) & NombreFichero)
            For Each Msg In Firma.Split(",")
                LogFicherosOk.Notificacion(LTrim(Trim(Msg)))
            Next
            LogFicherosOk.Notificacion(vbCrLf)
            Centinela(UltimoPaso, "PF009")
            ClsLog.Notificacion("Fin de Proceso - Carga de Facturas", True)
            Facturas = Nothing
            NombreFichero = Nothing
            RutaProceso = Nothing
            RutaFichero = Nothing

            Return True
        Catch ex As Exception
            ' Adds the data layer's last error to the log when one is set, next to the step marker
            ' and exception details.
            If Not IsNothing(AccesoDatos.UltimoError) Then
                ClsLog.Notificacion(vbCr, NombreFichero, UltimoPaso.ToString, ex.TargetSite.Name, ex.Source, ex.Message, vbCr, vbCr, AccesoDatos.UltimoError)
            Else
                ClsLog.Notificacion(vbCr, NombreFichero, UltimoPaso.ToString, ex.TargetSite.Name, ex.Source, ex.Message, vbCr, vbCr)
            End If

            ' Rolls back in this order: rows for this identifier, then the process folder, then
            ' the working copy. The copy may already be gone after extraction, which is why it is
            ' checked with Exists.
            Call ClsTablas.BorrarDatosProceso(_Identificador)
            ClsDirectorios.BorrarDirectorioTrabajo(RutaProceso)
            If File.Exists(RutaFichero) Then File.Delete(RutaFichero)
            ' Failed files go to the error log with the same layout as the OK log. The signature
            ' text is included when validation got far enough to fill it.
            LogFicherosErrores.Notificacion("*" & Space(1) & NombreFichero)
            For Each Msg In Firma.Split(",")
                LogFicherosErrores.Notificacion(LTrim(Trim(Msg)))
            Next


            Facturas = Nothing
            Factura = Nothing
            Impuesto = Nothing
            UltimoPaso = Nothing
            ' AbrirFicheros does not use this result. The user learns of success or failure
            ' through LogFicherosOk and LogFicherosErrores instead.
            Return False
        End Try
    End Function
#End Region

End Class
