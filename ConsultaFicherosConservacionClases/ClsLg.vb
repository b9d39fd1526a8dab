''' <summary>
''' Maps a fixed set of message, label, report-column, configuration and error keys to display text
''' in Spanish or English. An instance holds one current language. The constructor sets it to
''' Spanish, and it can be changed afterwards only through the write-only SetIdioma property, which
''' stores it in a private field. Traduce reads that field on every call, picks the language branch,
''' then picks the literal string for the requested member of the V enumeration, so the text follows
''' whatever language was last set on that instance. There is no table or resource file: every
''' translation is a literal inside a nested Select Case, so adding a key means adding an enum
''' member plus a Case in each language branch.
''' </summary>
Public Class ClsLg

    ''' <summary>
    ''' A new ClsLg always starts in Spanish; a caller that wants English has to set SetIdioma after
    ''' construction and before calling Traduce, otherwise the first lookups come back in Spanish.
    ''' </summary>
    Public Sub New()
        ' Sets the field through the property setter, the same path any later change takes. The
        ' field would already hold Español at this point, since Español is the first member of
        ' Idioma with value 0 and a new field starts at zero, so this line makes the default
        ' explicit rather than changing it.
        SetIdioma = Idioma.Español
    End Sub

    ''' <summary>
    ''' Languages Traduce can answer in. By declaration order Español is 0 and Ingles is 1. Traduce
    ''' has one outer Case per member, so a member added here also needs its own branch covering
    ''' every key of V before it produces any text.
    ''' </summary>
    Public Enum Idioma
        Español
        Ingles
    End Enum
    ''' <summary>
    ''' Write-only: there is no getter, so code outside the class cannot ask which language is
    ''' active and must keep track of it itself if it needs to know. The setter accepts any Idioma
    ''' value without checking, including an integer cast to Idioma that matches no member.
    ''' </summary>
    Public WriteOnly Property SetIdioma As Idioma
        Set(value As Idioma)
            ' After construction, this is the only place the language changes. The new value
            ' governs every later Traduce call on this instance and on no other instance, because
            ' the field is not Shared.
            _SetIdioma = value
        End Set
    End Property
    ''' <summary>
    ''' Current language, read at the start of each Traduce call. It is per instance, so two ClsLg
    ''' objects can translate into different languages at the same time without affecting each
    ''' other.
    ''' </summary>
    Private _SetIdioma As Idioma
    ''' <summary>
    ''' Keys for every translatable text. Members take implicit values 0, 1, 2 and so on in
    ''' declaration order, and blank lines between them have no effect. Inserting a member in the
    ''' middle therefore shifts the numeric value of every later member, which only matters to code
    ''' that stores or compares the numbers rather than the names. The prefixes only group the names
    ''' for readers; Traduce matches whole members and never looks at a prefix.
    ''' </summary>
    Public Enum V
        _Msg_ReiniciarApp
        _Msg_SeRequiereUnComplemento
        _Msg_InstanciaEnEjecucion
        _Msg_ExcelFacturas
        _Msg_MensajeGrabar
        _Msg_MensajeEnviar
        _Msg_MensajeExportar
        _Msg_MensajeValidarFirma
        _Msg_EmailFicherosEnviados
        _Msg_EmailFicherosNoEnviados
        _Msg_ProcesandoFichero
        _Msg_CargaFicheroFinalizada
        _Msg_NoHayRegistrosDb
        _Msg_NoSeHanEncontradoResultados
        _Msg_TotalFacturasEncontrada
        _Msg_Buscando
        _Msg_FicheroExisteDestino

        _Msg_ExportacionExcel
        _Msg_Exportacionoutlook
        _Msg_ExportacionExportados
        _Msg_NotExportacionExportados


        _Msg_Imp_ResultadoImpresion
        _Msg_Imp_Imprimiendo
        _Msg_MensajeImprimir
        _Msg_Imp_Copia
        _Msg_Imp_Documento
        _Msg_Imp_Enviado
        _Msg_Imp_NoSePuedeImprimir
        _Msg_Imp_FinalizadoProceso
        _Msg_cargandoFicheros



        _Msg_EnvioMail_Destinatario
        _Msg_EnvioMail_Asunto
        _Msg_EnvioMail_Mensaje
        _Msg_EnvioMail_RequiereFicherosAjuntos

        _Msg_Firma_TituloFirma

        _Msg_Ficheros_ResultadoConservacion
        _Msg_Ficheros_ResultadoProcesados
        _Msg_Ficheros_ProcesadosCorrectamente
        _Msg_Ficheros_NoProcesados
        _Msg_Ventana_BotonCerrar

        ''' <summary>
        ''' Log-entry keys are translated like any other key, so the text fetched for them follows
        ''' the language of whichever ClsLg instance is used for the lookup.
        ''' </summary>
        _ClsLogMsg_NuevaInstancia
        _ClsLogMsg_ProcesarFichero

        _CampoInforme_Titulo
        _CampoInforme_NArchivo
        _CampoInforme_NFactura
        _CampoInforme_Entidad
        _CampoInforme_CifNif
        _CampoInforme_TipodeFact
        _CampoInforme_FEmision
        _CampoInforme_Concepto
        _CampoInforme_BaseImponible
        _CampoInforme_TipoIVA
        _CampoInforme_CuotaIVA
        _CampoInforme_TipoREq
        _CampoInforme_ClaseIRPF
        _CampoInforme_TipoIRPF
        _CampoInforme_CuotaIRPF
        _CampoInforme_CuotaREQ
        _CampoInforme_Total

        _texto_grpBasesDatosFactura
        _texto_grpRangosFactura
        _texto_grpBasesImpuestos
        _texto_grpProveedores
        _texto_lblNumero
        _texto_lblCifNif
        _texto_lblTotalFactura
        _texto_lblNumeroArchivo
        _texto_lblFemision
        _texto_lblFeHasta
        _texto_lblClaseIrpf
        _texto_lblFrDesde
        _texto_lblFrHasta
        _texto_lblCuotaIRPF
        _texto_lblMoneda
        _texto_lblBaseImp
        _texto_lblTipo
        _texto_lblCuotaImp
        _texto_lblRequi
        _texto_lblCuotaReqEq

        _texto_btnBuscar
        _texto_btnLimpiar
        _texto_lblBasesImp
        _texto_lblEntidades
        _texto_impuesto
        _texto_Extender
        _texto_Contraer


        ''' <summary>
        ''' Configuration values are also fetched through Traduce, so the application name, title
        ''' and dialog filters come back per language, even where both languages give the same
        ''' string.
        ''' </summary>
        _Config_AppNombre
        _Config_AppTitulo
        _Config_FiltroVentanaDialogoZip
        _Config_FiltroVentanaDialogoXlsx


        _Error_Descerializar
        _Error_InsertarFactura
        _Error_InsertarImpuestos
        _Error_InsertarMonedas
        _Error_InsertarAdjuntos
        _Error_ActualizarBaseImponible
        _Error_ProcesoEnEjecucion
        _Error_FicheroNoExiste
        _Error_NoSeHaPodidoProcesarXml
        _Error_RutaProcesoRutaDirectorio
        _Error_CopiarFichero
        _Error_AgregarRutaDirectorio
        _Error_DescomprimirDirectorio
        _Error_ValidarFirma

        _Error_AuditarBaseImponible
        _Error_SeRequiereFicheroXML
        _Error_Exportacionoutlook
        _Error_ExportacionExcel
        _Error_NoSePuedeCerrar
        _Error_NoExisteVisor

        _Tipo_Factura_Emitida
        _Tipo_Factura_Recibida

        _Etiqueta_Nuevo
        _Etiqueta_Condiciones
        _Etiqueta_Resultados
        _Etiqueta_FicherosAbiertos


        _Etiqueta_AbrirXml
        _Etiqueta_NumArchivo
        _Etiqueta_NumFactura
        _Etiqueta_Entidad
        _Etiqueta_Concepto
        _Etiqueta_FechaEmisión
        _Etiqueta_FechaRecepción
        _Etiqueta_lbl_Tipo
        _Etiqueta_lbl_ImporteTotal
        _Etiqueta_lbl_Fichero_Nombre
        _Etiqueta_lbl_Fichero
        _Etiqueta_lbl_Url
        _Etiqueta_lbl_Identificador
        _Etiqueta_lbl_NumArchivo
        _Etiqueta_lbl_FicheroNombre
        _Etiqueta_lbl_Ruta

        _Etiqueta_QuitarFichero

    End Enum
    ''' <summary>
    ''' Función para traducir un texto de cualquier valor de la Enum V
    ''' </summary>
    ''' <param name="valor">Valor de la Enum V que identifica el Texto que se hay que traducir</param>
    ''' <returns>Texto traducido</returns>
    Public Function Traduce(ByRef valor As ClsLg.V) As String


        ' valor is declared ByRef but is only read, never assigned, so the caller's variable keeps
        ' its value. The outer Select takes the language from _SetIdioma as it stands at the
        ' moment of the call, and the inner Select then picks the text. Example: after SetIdioma =
        ' Idioma.Ingles, Traduce(V._Msg_Buscando) enters the Ingles branch and returns
        ' "Searching"; with the constructor default the same call returns "Buscando".
        Select Case _SetIdioma

            ' Spanish branch, entered when _SetIdioma is Español, including for any instance never
            ' given another language. Every current member of V has a Case in this branch, so a
            ' Spanish lookup of an existing key always yields a string.
            Case ClsLg.Idioma.Español
                ' Cases are matched by value, not by position, so their order here does not need
                ' to follow the enum. The English branch lists some keys in a different order and
                ' still gives each key its own result.
                Select Case valor
                    Case V._Msg_ReiniciarApp
                        Return "Haga clic en aceptar e inicie nuevamente la Aplicación"
                    Case V._Msg_SeRequiereUnComplemento
                        Return "La Aplicación requiere instalar o reinstalar un complemento ¿Continuar con la instalación?"

                    Case V._Msg_InstanciaEnEjecucion
                        Return "Ya existe una instancia de la aplicación en ejecución"
                    Case V._Msg_ExcelFacturas
                        Return "Facturas"

                    Case V._Msg_MensajeExportar
                        Return "Es necesario seleccionar los fichero que se van a Exportar"
                    Case V._Msg_MensajeGrabar
                        Return "Es necesario seleccionar los fichero que se van a Guardar"
                    Case V._Msg_MensajeEnviar
                        Return "Es necesario seleccionar los fichero que se van a Envíar"
                    Case V._Msg_MensajeValidarFirma
                        Return "Es necesario seleccionar los fichero para consultar su firma"
                    Case V._Msg_MensajeImprimir
                        Return "Es necesario seleccionar los fichero que se van a Imprimir"
                    Case V._Msg_EmailFicherosEnviados
                        Return "Ficheros enviados correctamente"
                    Case V._Msg_EmailFicherosNoEnviados
                        Return "Ficheros no enviados"
                    Case V._Msg_ProcesandoFichero
                        Return "Cargando Fichero de Conservación"
                    Case V._Msg_CargaFicheroFinalizada
                        Return "Proceso de Carga de Fichero(s) Finalizado"

                    Case V._Msg_NoHayRegistrosDb
                        Return "No hay Ficheros de Conservación Cargados"

                    Case V._Msg_NoSeHanEncontradoResultados
                        Return "No se han encontrado resultados para la busqueda realizada"
                    Case V._Msg_TotalFacturasEncontrada
                        Return "Total de Facturas Encontradas"
                    Case V._Msg_Buscando
                        Return "Buscando"

                    Case V._Msg_FicheroExisteDestino
                        Return "El fichero Existe en el destino ¿Reescribir?"



                    Case V._Msg_ExportacionExcel
                        Return "Exportación Finalizada"
                    Case V._Msg_Exportacionoutlook
                        Return "Envío a Outlook Finalizado"
                    Case V._Msg_ExportacionExportados
                        Return "Se han exportado los ficheros Seleccionados"
                    Case V._Msg_NotExportacionExportados
                        Return "No se han exportado los ficheros Seleccionados"

                    Case V._Msg_Imp_ResultadoImpresion
                        Return "Resultado de Impresion"
                    Case V._Msg_Imp_Imprimiendo
                        Return "Imprimiendo Documento"
                    Case V._Msg_Imp_Copia
                        Return "Copia"
                    Case V._Msg_Imp_Documento
                        Return "Documento"
                    Case V._Msg_Imp_Enviado
                        Return "Enviado a la Impresora"
                    Case V._Msg_Imp_NoSePuedeImprimir
                        Return "No se puede imprimir el tipo de documentos"

                    Case V._Msg_Imp_FinalizadoProceso
                        Return "Finalizado proceso impresión"

                    Case V._Msg_cargandoFicheros
                        Return "Cargando Ficheros"

                    ' Returns a fixed recipient address, and the English branch holds the same
                    ' literal. Changing the recipient therefore means editing both Cases, or the
                    ' address will depend on the active language.
                    Case V._Msg_EnvioMail_Destinatario
                        Return "destinatario@empresa.example"
                    Case V._Msg_EnvioMail_Asunto
                        Return "Envío de Ficheros de Conservación"
                    ' _Msg_EnvioMail_Asunto and _Msg_EnvioMail_Mensaje return identical Spanish
                    ' text but different English text. Merging the two keys would therefore change
                    ' the English output.
                    Case V._Msg_EnvioMail_Mensaje
                        Return "Envío de Ficheros de Conservación"
                    Case V._Msg_EnvioMail_RequiereFicherosAjuntos
                        Return "Es necesario seleccionar los ficheros adjuntos que se van enviar por Outlook"

                    Case V._Msg_Firma_TituloFirma
                        Return "Resultado de Validación de Firmas"

                    Case V._Msg_Ficheros_ResultadoConservacion
                        Return "Resultado de Ficheros de Conservación"

                    Case V._Msg_Ficheros_ResultadoProcesados
                        Return "Resultado de Ficheros Procesados"
                    Case V._Msg_Ficheros_ProcesadosCorrectamente
                        Return "Ficheros Procesados"
                    Case V._Msg_Ficheros_NoProcesados
                        Return "Ficheros no Procesados"
                    Case V._Msg_Ventana_BotonCerrar
                        Return "Cerrar"
                    Case V._ClsLogMsg_NuevaInstancia
                        Return "Nueva Instancia"
                    Case V._ClsLogMsg_ProcesarFichero
                        Return "Procesar Fichero"
                    ' Report column captions. Several share wording with form labels under other
                    ' keys; for example, Base Imp. is returned both here and for
                    ' _texto_lblBaseImp. Each key has its own Case, so editing one caption leaves
                    ' the other unchanged.
                    Case V._CampoInforme_Titulo
                        Return "Listado de Facturas"
                    Case V._CampoInforme_NArchivo
                        Return "Nº Archivo"

                    Case V._CampoInforme_NFactura
                        Return "Nº Factura"

                    Case V._CampoInforme_Entidad
                        Return "Entidad"

                    ' This report caption carries a trailing asterisk that the _texto_lblCifNif
                    ' label does not. The two keys are independent, so the asterisk appears only
                    ' where this key is used.
                    Case V._CampoInforme_CifNif
                        Return "CIF/NIF *"

                    Case V._CampoInforme_TipodeFact
                        Return "Tipo de Fact."

                    Case V._CampoInforme_FEmision
                        Return "F.Emisión"

                    Case V._CampoInforme_Concepto
                        Return "Concepto"

                    Case V._CampoInforme_BaseImponible
                        Return "Base Imp."
                    Case V._CampoInforme_TipoIVA
                        Return "Tipo IVA %"
                    Case V._CampoInforme_CuotaIVA
                        Return "Cuota IVA"
                    Case V._CampoInforme_TipoREq
                        Return "Tipo R.Eq.%"
                    Case V._CampoInforme_ClaseIRPF
                        Return "Clase IRPF"
                    Case V._CampoInforme_TipoIRPF
                        Return "Tipo IRPF"
                    Case V._CampoInforme_CuotaIRPF
                        Return "Cuota IRPF"
                    Case V._CampoInforme_CuotaREQ
                        Return "Cuota R. EQV"
                    Case V._CampoInforme_Total
                        Return "Total"

                    ' _texto_grpBasesDatosFactura and _texto_grpRangosFactura return the same text
                    ' here and in English. Two groups captioned from these keys therefore show
                    ' identical titles in either language.
                    Case V._texto_grpBasesDatosFactura
                        Return "Condiciones"
                    Case V._texto_grpRangosFactura
                        Return "Condiciones"
                    Case V._texto_grpBasesImpuestos
                        Return "Base e Impuestos"
                    Case V._texto_grpProveedores
                        Return "Entidades"
                    Case V._texto_lblNumero
                        Return "Número"
                    Case V._texto_lblCifNif
                        Return "CIF/NIF"
                    Case V._texto_lblTotalFactura
                        Return "Total Factura"
                    Case V._texto_lblNumeroArchivo
                        Return "Número Archivo"
                    ' Date ranges use a pair of keys. The start has its own label
                    ' (_texto_lblFemision or _texto_lblFrDesde), while _texto_lblFeHasta and
                    ' _texto_lblFrHasta both return the same Until word in each language.
                    Case V._texto_lblFemision
                        Return "F. Emi. Desde"
                    Case V._texto_lblFeHasta
                        Return "Hasta"
                    Case V._texto_lblClaseIrpf
                        Return "Clase de IRPF"
                    Case V._texto_lblFrDesde
                        Return "F.Rec. Desde"
                    Case V._texto_lblFrHasta
                        Return "Hasta"
                    Case V._texto_lblCuotaIRPF
                        Return "Cuota IRPF"
                    Case V._texto_lblMoneda
                        Return "Moneda"
                    Case V._texto_lblBaseImp
                        Return "Base Imp."
                    Case V._texto_lblTipo
                        Return "Tipo %"
                    Case V._texto_lblCuotaImp
                        Return "Cuota Impuesto"
                    Case V._texto_lblRequi
                        Return "R.Eq.%"
                    Case V._texto_lblCuotaReqEq
                        Return "Cuota R. Eq."
                    ' The search and clear buttons get an empty string, not Nothing, so assigning
                    ' the result to a Text property blanks the caption instead of passing a null
                    ' reference. _Etiqueta_Nuevo and _Etiqueta_AbrirXml do the same, and so does
                    ' _Etiqueta_QuitarFichero in this branch only.
                    Case V._texto_btnBuscar
                        Return ""
                    Case V._texto_btnLimpiar
                        Return ""
                    Case V._texto_lblBasesImp
                        Return "Bases e Impuestos"
                    Case V._texto_lblEntidades
                        Return "Entidades"
                    Case V._texto_impuesto
                        Return "Impuesto"
                    ' The expand and collapse keys return the same word in both branches. A
                    ' control switched between these two keys shows an unchanged caption in either
                    ' state and either language.
                    Case V._texto_Extender
                        Return "Previsualizar"
                    Case V._texto_Contraer
                        Return "Previsualizar"
                    ' The application name is the same literal in both branches, while the title
                    ' differs by language. A change to the name has to be made in both branches to
                    ' keep it language-independent.
                    Case V._Config_AppNombre
                        Return "EdasConsulta"
                    Case V._Config_AppTitulo
                        Return "Consulta Ficheros Conservacion"
                    ' Filter strings use the description|pattern form that .NET file dialogs
                    ' expect in their Filter property. When translating, only the part before the
                    ' bar should change. The *.zip or *.xlsx pattern after it controls which files
                    ' the dialog lists, and a string without the bar is a malformed filter that
                    ' the dialog rejects with an exception.
                    Case V._Config_FiltroVentanaDialogoZip
                        Return "Fichero de Conservación .Zip (*.zip)|*.zip"
                    Case V._Config_FiltroVentanaDialogoXlsx
                        Return "Fichero de Conservación .xlsx (*.xlsx)|*.xlsx"

                    ' Error texts come back as plain strings and Traduce raises nothing itself.
                    ' Showing, logging or acting on these errors is entirely up to the caller that
                    ' requested them.
                    Case V._Error_Descerializar
                        Return "Error al Descerializar"
                    Case V._Error_InsertarFactura
                        Return "Error al Cargar Factura"
                    Case V._Error_InsertarImpuestos
                        Return "Error al Cargar Impuestos"
                    Case V._Error_InsertarMonedas
                        Return "Error al Insertar Monedas"
                    Case V._Error_InsertarAdjuntos
                        Return "Error al Insertar Adjuntos"
                    Case V._Error_ActualizarBaseImponible
                        Return "Error al Actualizar BaseImponible"

                    Case V._Error_ProcesoEnEjecucion
                        Return "Proceso en Ejecución"
                    Case V._Error_FicheroNoExiste
                        Return "Fichero No Existe, podría estar dañado el Fichero de Conservación"
                    Case V._Error_NoSeHaPodidoProcesarXml
                        Return "No se ha podido procesar el fichero Xml"
                    Case V._Error_RutaProcesoRutaDirectorio
                        Return "Longitud de Ruta de Proceso menor a la Ruta de Directorio"
                    Case V._Error_CopiarFichero
                        Return "Error al copiar fichero al directorio Trabajo"
                    Case V._Error_AgregarRutaDirectorio
                        Return "No se ha podido establecer directorio de trabajo"
                    Case V._Error_DescomprimirDirectorio
                        Return "No se ha podido extraer los ficheros"

                    Case V._Error_ValidarFirma
                        Return "Error al Validar Firma"

                    Case V._Error_AuditarBaseImponible
                        Return "La bases Imponibles de las Facturas indicadas es diferente al total de las Base"
                    Case V._Error_SeRequiereFicheroXML
                        Return "Es necesario seleccionar un fichero .xml para válidar la firma"
                    Case V._Error_Exportacionoutlook
                        Return "Error Envío de Adjuntos con Outlook"
                    Case V._Error_ExportacionExcel
                        Return "Error Exportación Excel"

                    Case V._Error_NoSePuedeCerrar
                        Return "No puede cerrar hasta que termine el proceso de Carga en curso"
                    Case V._Error_NoExisteVisor
                        Return "No existe Visor de Ficheros .Xml"

                    ' Invoice type texts differ between languages. Traduce has no reverse lookup,
                    ' so recovering the key from a displayed word would need a comparison against
                    ' the text of the active language.
                    Case V._Tipo_Factura_Emitida
                        Return "Emitida"
                    Case V._Tipo_Factura_Recibida
                        Return "Recibida"

                    Case V._Etiqueta_Nuevo
                        Return ""
                    Case V._Etiqueta_Condiciones
                        Return "Condiciones"
                    Case V._Etiqueta_Resultados
                        Return "Resultados"
                    Case V._Etiqueta_FicherosAbiertos
                        Return "Ficheros Abiertos"
                    Case V._Etiqueta_AbrirXml
                        Return ""
                    ' _Etiqueta_NumArchivo and _CampoInforme_NArchivo return the same Spanish text
                    ' but different English texts, so these similar keys also have to be kept
                    ' separate.
                    Case V._Etiqueta_NumArchivo
                        Return "Nº Archivo"
                    Case V._Etiqueta_NumFactura
                        Return "Nº Factura"
                    Case V._Etiqueta_Entidad
                        Return "Denominación"
                    Case V._Etiqueta_Concepto
                        Return "Concepto"
                    Case V._Etiqueta_FechaEmisión
                        Return "F. Emisión"
                    Case V._Etiqueta_FechaRecepción
                        Return "F. Recepción"
                    Case V._Etiqueta_lbl_Tipo
                        Return "Tipo"
                    Case V._Etiqueta_lbl_ImporteTotal
                        Return "Importe Total"
                    Case V._Etiqueta_lbl_Fichero_Nombre
                        Return "Fichero Nombre"
                    Case V._Etiqueta_lbl_Fichero
                        Return "Fichero"
                    Case V._Etiqueta_lbl_Url
                        Return "Fichero Ruta"
                    Case V._Etiqueta_lbl_Identificador
                        Return "Identificador"
                    Case V._Etiqueta_lbl_NumArchivo
                        Return "Num. Archivo"
                    Case V._Etiqueta_lbl_FicheroNombre
                        Return "Fichero Nombre"
                    Case V._Etiqueta_lbl_Ruta
                        Return "Ruta Fichero"
                    ' In Spanish this key gives an empty string, while the English branch returns
                    ' a visible caption. A control captioned from it therefore shows text only
                    ' while English is active.
                    Case V._Etiqueta_QuitarFichero
                        Return ""


                End Select
            ' English branch, entered only when _SetIdioma equals Ingles. Like the Spanish branch,
            ' it has a Case for every current member of V, so a new key must be added to both
            ' branches to get text in either language.
            Case ClsLg.Idioma.Ingles
                Select Case valor
                    Case V._Msg_ReiniciarApp
                        Return "Click on accept and start the application again"
                    Case V._Msg_SeRequiereUnComplemento
                        Return "The Application requires a complement Install the add-on?"

                    Case V._Msg_InstanciaEnEjecucion
                        Return "An instance of the running application already exists"
                    Case V._Msg_ExcelFacturas
                        Return "Invoices"

                    Case V._Msg_MensajeExportar
                        Return "It is necessary to select the files that are going to Export"
                    Case V._Msg_MensajeGrabar
                        Return "It is necessary to select the files that are going to be saved"
                    Case V._Msg_MensajeEnviar
                        Return "It is necessary to select the files that are to be sent"
                    Case V._Msg_MensajeValidarFirma
                        Return "It is necessary to select the files that are to be sign"
                    Case V._Msg_EmailFicherosEnviados
                        Return "Files sent correctly"
                    ' Listed after the e-mail confirmation here but before it in the Spanish
                    ' branch. Select Case matches by value, so this ordering does not change which
                    ' string is returned.
                    Case V._Msg_MensajeImprimir
                        Return "It is necessary to select the file that will be printed"

                    Case V._Msg_EmailFicherosNoEnviados
                        Return "Files not sent"
                    Case V._Msg_ProcesandoFichero
                        Return "Loading Conservation File"
                    Case V._Msg_CargaFicheroFinalizada
                        Return "Process of Loading File (s) Finished"

                    Case V._Msg_NoHayRegistrosDb
                        Return "No Conservation Files Loaded"

                    Case V._Msg_NoSeHanEncontradoResultados
                        Return "No results found for the search performed"
                    Case V._Msg_TotalFacturasEncontrada
                        Return "Total Invoices Found"
                    Case V._Msg_Buscando
                        Return "Searching"

                    Case V._Msg_FicheroExisteDestino
                        Return "The file exists in the destination Rewrite?"


                    Case V._Msg_ExportacionExcel
                        Return "Finished Export"
                    Case V._Msg_Exportacionoutlook
                        Return "Sent to Outlook Finished"
                    Case V._Msg_ExportacionExportados
                        Return "The Selected files have been exported"
                    Case V._Msg_NotExportacionExportados
                        Return "Selected numbers have not been exported"

                    Case V._Msg_Imp_ResultadoImpresion
                        Return "Impression result"
                    Case V._Msg_Imp_Imprimiendo
                        Return "Printing Document"
                    Case V._Msg_Imp_Copia
                        Return "Copy"
                    Case V._Msg_Imp_Documento
                        Return "Document"
                    Case V._Msg_Imp_Enviado
                        Return "Sent to the Printer"
                    Case V._Msg_Imp_NoSePuedeImprimir
                        Return "Unable to print the type of documents"

                    Case V._Msg_Imp_FinalizadoProceso
                        Return "Finished printing process"

                    Case V._Msg_cargandoFicheros
                        Return "Loading Files"

                    Case V._Msg_EnvioMail_Destinatario
                        Return "destinatario@empresa.example"
                    Case V._Msg_EnvioMail_Asunto
                        Return "Sending Conservation Files"
                    Case V._Msg_EnvioMail_Mensaje
                        Return "Send to files de Conservación"
                    Case V._Msg_EnvioMail_RequiereFicherosAjuntos
                        Return "It is necessary to select the attached files that will be sent by Outlook"

                    Case V._Msg_Firma_TituloFirma
                        Return "Result of Signature Validation"

                    Case V._Msg_Ficheros_ResultadoConservacion
                        Return "Result of Conservation Files"

                    Case V._Msg_Ficheros_ResultadoProcesados
                        Return "Result of Processed Files"
                    Case V._Msg_Ficheros_ProcesadosCorrectamente
                        Return "Files Processed"
                    Case V._Msg_Ficheros_NoProcesados
                        Return "Unprocessed Files"
                    Case V._Msg_Ventana_BotonCerrar
                        Return "Close"
                    Case V._CampoInforme_Titulo
                        Return "List of Invoices"
                    Case V._CampoInforme_NArchivo
                        Return "File No."

                    Case V._CampoInforme_NFactura
                        Return "Bill No."

                    Case V._CampoInforme_Entidad
                        Return "Entity"

                    ' Keeps the same trailing asterisk as the Spanish report caption, so the
                    ' marker appears whichever language is active.
                    Case V._CampoInforme_CifNif
                        Return "CIF/NIF *"

                    Case V._CampoInforme_TipodeFact
                        Return "Type of Fact."

                    Case V._CampoInforme_FEmision
                        Return "Date .Emission"

                    Case V._CampoInforme_Concepto
                        Return "Concept"

                    Case V._CampoInforme_BaseImponible
                        Return "Tax. Base"
                    Case V._CampoInforme_TipoIVA
                        Return "VAT% rate"
                    Case V._CampoInforme_CuotaIVA
                        Return "VAT fee"
                    Case V._CampoInforme_TipoREq
                        Return "Type Surcharge Equivalence"
                    Case V._CampoInforme_ClaseIRPF
                        Return "IRPF class"
                    Case V._CampoInforme_TipoIRPF
                        Return "Type IRPF"
                    Case V._CampoInforme_CuotaIRPF
                        Return "IRPF fee"
                    Case V._CampoInforme_CuotaREQ
                        Return "Fee R. EQF"
                    Case V._CampoInforme_Total
                        Return "Total"

                    Case V._texto_grpBasesDatosFactura
                        Return "Terms"
                    Case V._texto_grpRangosFactura
                        Return "Terms"
                    Case V._texto_grpBasesImpuestos
                        Return "Base and Taxes"
                    Case V._texto_grpProveedores
                        Return "Entities"
                    Case V._texto_lblNumero
                        Return "Number"
                    Case V._texto_lblCifNif
                        Return "CIF/NIF"
                    Case V._texto_lblTotalFactura
                        Return "Total bill"
                    Case V._texto_lblNumeroArchivo
                        Return "File Number"
                    Case V._texto_lblFemision
                        Return "F. Emi. From"
                    Case V._texto_lblFeHasta
                        Return "Until"
                    Case V._texto_lblClaseIrpf
                        Return "Income Tax Class"
                    Case V._texto_lblFrDesde
                        Return "Date.Rec. From"
                    Case V._texto_lblFrHasta
                        Return "Until"
                    Case V._texto_lblCuotaIRPF
                        Return "IRPF fee"
                    Case V._texto_lblMoneda
                        Return "Currency"
                    Case V._texto_lblBaseImp
                        Return "Base Imp."
                    Case V._texto_lblTipo
                        Return "Kind %"
                    Case V._texto_lblCuotaImp
                        Return "Tax Fee"
                    Case V._texto_lblRequi
                        Return "R.Eq.%"
                    Case V._texto_lblCuotaReqEq
                        Return "Quota R. Eq."
                    ' Empty in English as well, so these buttons get no caption text from Traduce
                    ' in either language.
                    Case V._texto_btnBuscar
                        Return ""
                    Case V._texto_btnLimpiar
                        Return ""
                    Case V._texto_lblBasesImp
                        Return "Bases and Taxes "
                    Case V._texto_lblEntidades
                        Return "Entities"
                    Case V._texto_impuesto
                        Return "Tax"
                    ' Both keys return the same Spanish word in this branch too, so the caption is
                    ' identical across both languages and both states.
                    Case V._texto_Extender
                        Return "Previsualizar"
                    Case V._texto_Contraer
                        Return "Previsualizar"


                    Case V._Config_AppNombre
                        Return "EdasConsulta"
                    Case V._Config_AppTitulo
                        Return "Consult Files Conservation"
                    ' Same description|pattern form as the Spanish filters. The patterns after the
                    ' bar are identical in both languages; only the description before the bar
                    ' differs.
                    Case V._Config_FiltroVentanaDialogoZip
                        Return "Conservation File .Zip (*.zip)|*.zip"
                    Case V._Config_FiltroVentanaDialogoXlsx
                        Return "Conservation File .xlsx (*.xlsx)|*.xlsx"

                    Case V._Error_Descerializar
                        Return "Failure to Descerialize"
                    Case V._Error_InsertarFactura
                        Return "Failed to Load Invoice"
                    Case V._Error_InsertarImpuestos
                        Return "Error loading taxes"
                    Case V._Error_InsertarMonedas
                        Return "Error Inserting Coins"
                    Case V._Error_InsertarAdjuntos
                        Return "Error Inserting Attachments"
                    Case V._Error_ActualizarBaseImponible
                        Return "Error Update Base Unreachable"

                    Case V._Error_ProcesoEnEjecucion
                        Return "Process in Execution"
                    Case V._Error_FicheroNoExiste
                        Return "File Does not Exist, the Conservation File could be damaged"
                    Case V._Error_NoSeHaPodidoProcesarXml
                        Return "Unable to process the Xml file"
                    Case V._Error_RutaProcesoRutaDirectorio
                        Return "Process Path Length Less Than Directory Path"
                    Case V._Error_CopiarFichero
                        Return "Error when copying file to the Work directory"
                    Case V._Error_AgregarRutaDirectorio
                        Return "Unable to establish working directory"
                    Case V._Error_DescomprimirDirectorio
                        Return "The files could not be extracted"

                    Case V._Error_ValidarFirma
                        Return "Error Validate Signature"

                    Case V._Error_AuditarBaseImponible
                        Return "The Taxable bases of the indicated Invoices is different from the total of the Base"
                    Case V._Error_SeRequiereFicheroXML
                        Return "It is necessary to select an .xml file to validate the signature"
                    Case V._Error_Exportacionoutlook
                        Return "Error Sending Attachments with Outlook"
                    Case V._Error_ExportacionExcel
                        Return "Excel Export Error"

                    Case V._Error_NoSePuedeCerrar
                        Return "You can not close until the Loading process is finished"
                    Case V._Error_NoExisteVisor
                        Return "There is no .Xml File Viewer"

                    ' English words for the two invoice types. They differ from the Spanish texts,
                    ' so any comparison of a displayed type against a fixed word holds in only one
                    ' of the two languages.
                    Case V._Tipo_Factura_Emitida
                        Return "Issued"
                    Case V._Tipo_Factura_Recibida
                        Return "Received"
                    Case V._Etiqueta_Nuevo
                        Return ""
                    Case V._Etiqueta_Condiciones
                        Return "Terms"
                    Case V._Etiqueta_Resultados
                        Return "Results"
                    Case V._Etiqueta_FicherosAbiertos
                        Return "Open Files"
                    Case V._Etiqueta_AbrirXml
                        Return ""
                    Case V._Etiqueta_NumArchivo
                        Return "Nº File"
                    Case V._Etiqueta_NumFactura
                        Return "Nº Bill"
                    Case V._Etiqueta_Entidad
                        Return "Denomination"
                    Case V._Etiqueta_Concepto
                        Return "Concept"
                    Case V._Etiqueta_FechaEmisión
                        Return "Date Issue"
                    Case V._Etiqueta_FechaRecepción
                        Return "Date Reception"
                    Case V._Etiqueta_lbl_Tipo
                        Return "Type"
                    Case V._Etiqueta_lbl_ImporteTotal
                        Return "Total"
                    Case V._Etiqueta_lbl_Fichero_Nombre
                        Return "File Name"
                    Case V._Etiqueta_lbl_Fichero
                        Return "File"
                    Case V._Etiqueta_lbl_Url
                        Return "File path"
                    Case V._Etiqueta_lbl_Identificador
                        Return "Identifier"
                    Case V._Etiqueta_lbl_NumArchivo
                        Return "File Number"
                    Case V._Etiqueta_lbl_FicheroNombre
                        Return "File Name"
                    Case V._Etiqueta_lbl_Ruta
                        Return "File Path"
                    Case V._Etiqueta_QuitarFichero
                        Return "Remove File"
                    ' The log-entry keys come last in this branch but sit mid-way through the
                    ' Spanish branch. Only the matched value matters, and both branches return a
                    ' string for each of these keys.
                    Case V._ClsLogMsg_NuevaInstancia
                        Return "New Instance"
                    Case V._ClsLogMsg_ProcesarFichero
                        Return "Process File"

                End Select
        End Select
        ' Reached when the chosen language branch has no Case for the key, or when _SetIdioma
        ' holds a value outside Idioma. The caller then gets Nothing rather than an empty string.
        Return Nothing
    End Function
End Class
