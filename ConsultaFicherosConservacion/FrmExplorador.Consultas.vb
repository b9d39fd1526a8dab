Imports System.Data.SqlClient
Imports System.IO
Imports ConsultaFicherosConservacionClases.ClsConversiones

Partial Public Class FrmExplorador
    Inherits Form

#Region "******************************* CARGA EL RECORDSET *****************************"

    ''' <summary>
    ''' Refills every filter list from the database. Each control is emptied, then filled from its
    ''' own query, and each reader is closed before the next query opens. The combos get an empty
    ''' first item so the user can leave that filter blank, which SqlConsultas reads as no
    ''' condition; the two check lists get none. Returns True once all lists are loaded and the
    ''' interface is set active. Any error is logged and gives False, and lists loaded before the
    ''' error stay filled.
    ''' </summary>
    Public Function CargarResultados() As Boolean
        Try
            Dim strCadena As String = String.Empty
            Dim lector As SqlDataReader

            BarraProgreso(1, 1, 1, String.Empty, "", "")

            Me.lvwProveedores.Clear()
            Me.lvwImpuestos.Clear()
            Me.cboImpuesto.Items.Clear()
            Me.cboRecargo.Items.Clear()
            Me.cboClaseIRPF.Items.Clear()
            Me.cboTipoIRPF.Items.Clear()
            Me.cboMoneda.Items.Clear()

            'Monedas
            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_Monedas)
            cboMoneda.Items.Add(String.Empty)
            ' Rows whose Moneda is empty or null are skipped, so the blank entry added above stays
            ' the only empty item. The lists below add every row as read.
            For Each dr In lector
                If String.IsNullOrEmpty(dr("Moneda").ToString) = False Then
                    cboMoneda.Items.Add(dr("Moneda").ToString)
                End If
            Next dr
            lector.Close()

            '*************************************
            '******** LISTADO PROVEEDORES ********
            '*************************************
            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_Proveedores)

            For Each dr In lector
                ' Each supplier becomes an unchecked item, and its text is what SqlEntidades later
                ' quotes into the Entidad IN list.
                lvwProveedores.Items.Add(dr("Entidad").ToString)
            Next dr
            lector.Close()

            '*************************************
            '******** LISTADO IMPUESTOS   ********
            '*************************************
            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_Impuestos)

            For Each dr In lector
                ' Each item's text is an Impuesto value that SqlImpuestos matches against
                ' Impuestos.Impuesto when the item is checked.
                lvwImpuestos.Items.Add(dr("Impuesto").ToString)
            Next dr
            lector.Close()

            '*************************************
            '******** LISTA DE CLASEIRPF ********
            '*************************************
            Me.cboClaseIRPF.Items.Add(String.Empty)

            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_ClaseIRPF)

            For Each dr In lector
                Me.cboClaseIRPF.Items.Add(dr("ClaseIRPF").ToString)
            Next dr
            lector.Close()

            '*************************************
            '******** LISTA DE TIPOIRPF ********
            '*************************************
            Me.cboTipoIRPF.Items.Add(String.Empty)

            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_TipoIrpf)

            For Each dr In lector
                Me.cboTipoIRPF.Items.Add(dr("TipoIrpf").ToString)
            Next dr
            lector.Close()

            ' TIPO IMPUESTO
            Me.cboImpuesto.Items.Add(String.Empty)

            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_Tipo)

            For Each dr In lector
                ' SqlConsultas uses the chosen Tipo only when it is numeric, so a non-numeric
                ' value listed here adds no condition to the search.
                Me.cboImpuesto.Items.Add(dr("Tipo").ToString)
            Next dr
            lector.Close()

            ' TIPO RECARGO
            Me.cboRecargo.Items.Add(String.Empty)

            lector = AccesoDatos.EjecutaConsultaReader(_Consulta_Recargo)

            For Each dr In lector
                ' As with Tipo, a non-numeric choice adds no condition, and a numeric one is
                ' compared unquoted against Impuestos.Recargo.
                Me.cboRecargo.Items.Add(dr("Recargo").ToString)
            Next dr
            lector.Close()

            ' The interface is switched to its active state only after every list has loaded; an
            ' error before this point skips it.
            EstadoInterfaz(EstadosInterfaz.Activo)

            BarraProgreso(1, 1, 1, String.Empty, "", "")

            Return True
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists the attachments of the given invoices in LvAdjuntos, one row per attachment with its
    ''' invoice number, name, path and process id. ids goes into the IN list exactly as given, so it
    ''' must already be a valid SQL list, such as comma-separated values. Returns True after
    ''' loading, and False after logging any error.
    ''' </summary>
    Public Function CargarAdjuntos(ByVal ids As String) As Boolean
        Try
            Dim Lector As SqlDataReader
            Dim Nombre As String = Nothing
            Dim Ruta As String = Nothing
            Dim sql As String = Nothing
            Dim lvw As ListViewItem

            ListviewCabecera(LvAdjuntos, TipoListView.Adjuntos)

            ListViewFormato(LvAdjuntos, TipoListView.Adjuntos)

            If String.IsNullOrEmpty(ids) Then
                ' An empty list becomes "0", so the statement reads IN (0) instead of the invalid
                ' IN ().
                ids = 0
            End If
            sql = "SELECT NumArchivo, Nombre, Ruta, IdProceso FROM Adjuntos where NumArchivo in (" & ids & ")"

            Lector = AccesoDatos.EjecutaConsultaReader(sql)

            For Each dr In Lector
                ' Rows with an empty or null NumArchivo are not listed.
                If String.IsNullOrEmpty(dr("NumArchivo").ToString) = False Then
                    lvw = New ListViewItem(dr("NumArchivo").ToString)
                    lvw.SubItems.Add(dr("Nombre").ToString)
                    lvw.SubItems.Add(dr("Ruta").ToString)
                    lvw.SubItems.Add(dr("IdProceso").ToString)
                    LvAdjuntos.Items.Add(lvw)
                    lvw = Nothing

                End If
            Next dr


            Lector.Close()
            Return True
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            Return False
        End Try
    End Function

#End Region

#Region " FUNCION BUSCAR Y CARGAR "

    ''' <summary>
    ''' Runs the statement built by SqlConsultas and lists each matching invoice in LvFacturas,
    ''' after rebuilding its columns and resetting the attachment list's format. Returns True when
    ''' at least one row was listed. No rows gives False, and so does any error, including one that
    ''' SqlConsultas rethrows; an error is also logged and shown to the user.
    ''' </summary>
    Private Function BuscarYCargar() As Boolean
        Try

            Dim lector As SqlDataReader
            Dim bResultadoprimero As Boolean = False


            'CONTROL DE ERRORES. 
            Me.LvFacturas.Clear()
            ' ListView.Clear removes the columns as well as the items, so the header must be
            ' rebuilt before any rows are added.
            ListviewCabecera(LvFacturas, TipoListView.Factura)
            ListViewFormato(LvFacturas, TipoListView.Factura)
            ListViewFormato(LvAdjuntos, TipoListView.Adjuntos)

            lector = AccesoDatos.EjecutaConsultaReader(SqlConsultas)


            ' With no rows nothing is added, so the list stays empty and the result below is
            ' False.
            If lector.HasRows Then
                Dim item As ListViewItem

                For Each dr In lector
                    ' The cells go in this fixed order: number, invoice number, supplier, CIF,
                    ' concept, two dates, type, total, file name, full path, process path and
                    ' issuer. Changing the order changes which column shows each value.
                    item = New ListViewItem(dr("NumArchivo").ToString)
                    item.SubItems.Add(dr("NumeroFactura").ToString)
                    item.SubItems.Add(dr("Entidad").ToString)

                    ' If Cif cannot be read, the error is shown and no Cif cell is added, so every
                    ' later cell lands one column to the left.
                    Try
                        item.SubItems.Add(dr("Cif").ToString)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try


                    item.SubItems.Add(dr("Concepto").ToString)

                    Try
                        ' Dates are read as eight digits and split at fixed positions, so
                        ' "12345678" shows as "1234/56/78". Mid returns "" past the end of the
                        ' text, so a shorter value shows with empty parts instead of raising an
                        ' error.
                        item.SubItems.Add(Mid(dr("FechaEmision").ToString, 1, 4) + "/" + Mid(dr("FechaEmision").ToString, 5, 2) + "/" + Mid(dr("FechaEmision").ToString, 7, 2))
                        item.SubItems.Add(Mid(dr("FechaRecepcion").ToString, 1, 4) + "/" + Mid(dr("FechaRecepcion").ToString, 5, 2) + "/" + Mid(dr("FechaRecepcion").ToString, 7, 2))
                        bResultadoprimero = True
                    Catch ex As Exception
                        ' When a date cannot be read, empty cells stand in for the two dates.
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                        bResultadoprimero = True
                    End Try

                    item.SubItems.Add(dr("Tipo").ToString)
                    item.SubItems.Add(dr("ImporteTotal").ToString)
                    ' This column holds only the file name; the next one holds the full Fichero
                    ' path.
                    item.SubItems.Add(System.IO.Path.GetFileName(dr("Fichero").ToString))
                    item.SubItems.Add(dr("Fichero").ToString)
                    item.SubItems.Add(dr("RutaProceso").ToString)
                    item.SubItems.Add(dr("EmisorDato").ToString)

                    ' Both branches above set the flag, so every row that is read gets added.
                    If bResultadoprimero = True Then
                        LvFacturas.Items.Add(item)
                    End If

                    item = Nothing
                Next dr
            End If
            ' Formatting runs again now that the rows are in place.
            ListViewFormato(LvFacturas, TipoListView.Factura)

            lector.Close()
            lector = Nothing

            If LvFacturas.Items.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Return False
        End Try

    End Function

#End Region

#Region " SENTENCIA SQL QUE SE PUEDE HACER PARA HACER LA CONSULTA "

    ''' <summary>
    ''' Builds the search by appending one " AND ..." condition per filled field to
    ''' _consulta_Facturas, so that base text must already end in a WHERE clause that AND can
    ''' extend. Text values go through CadenaToSQL and amounts through DecimalesToSQL. Blank fields,
    ''' operators not in their combo and non-numeric amounts add nothing. Any error is logged and
    ''' rethrown, so the caller never runs a partly built statement.
    ''' </summary>
    Private Function SqlConsultas() As String
        Dim strSQL As String = _consulta_Facturas

        Try
            '8.0. NUMERO DE FACTURA. 
            If Len(Trim(txtNumero.Text)) > 0 Then
                If InStr(1, txtNumero.Text, "*") > 0 Then
                    ' An asterisk switches to LIKE with each * turned into %, so "A*" matches
                    ' every number that starts with A. This branch does not trim the text, unlike
                    ' the exact match below.
                    strSQL &= " And NumeroFactura Like '" & ClsConversiones.CadenaToSQL(Replace(txtNumero.Text, "*", "%")) & "'"
                Else
                    strSQL &= " AND NumeroFactura = '" & ClsConversiones.CadenaToSQL(Trim(txtNumero.Text)) & "'"
                End If
            End If

            'NUMERO DE ARCHIVO. 
            If Len(Trim(txtNArchivo.Text)) > 0 Then
                ' When the combo shows LIKE, the same wildcard rule as the invoice number applies.
                ' Any other choice goes through OperadorDe, and text that is not a combo item adds
                ' no NumArchivo condition.
                If cboNumArchivo.Text = "LIKE" Then
                    If InStr(1, txtNArchivo.Text, "*") > 0 Then
                        strSQL &= " AND NumArchivo Like '" & ClsConversiones.CadenaToSQL(Replace(txtNArchivo.Text, "*", "%")) & "'"
                    Else
                        strSQL &= " AND NumArchivo= '" & ClsConversiones.CadenaToSQL(Trim(txtNArchivo.Text)) & "'"
                    End If
                ElseIf OperadorDe(cboNumArchivo) <> "" Then
                    ' The value is always quoted here, whatever operator is chosen.
                    strSQL &= " AND NumArchivo " & OperadorDe(cboNumArchivo) & " '" & ClsConversiones.CadenaToSQL(Trim(txtNArchivo.Text)) & "'"
                End If
            End If

            'FECHA EMISION  (DESDE)
            If IsDate(Mid(TxtEmision1.Text, 1, 10)) And Len(TxtEmision1.Text) > 2 Then
                ' Only the first ten characters must parse as a date, and the text must be longer
                ' than two characters. The FormatoFecha result is appended unquoted, which matches
                ' the bare numbers InsertarFactura stores.
                strSQL &= " AND FechaEmision >= " & ClsConversiones.FormatoFecha(Me.TxtEmision1.Text, ClsConversiones.SalidaFecha.FechaDb)
            End If

            'FECHA EMISION  (HASTA).
            If IsDate(Mid(TxtEmision2.Text, 1, 10)) And Len(TxtEmision2.Text) > 2 Then
                strSQL &= " AND FechaEmision <= " & ClsConversiones.FormatoFecha(Me.TxtEmision2.Text, ClsConversiones.SalidaFecha.FechaDb)
            End If

            'FECHA RECEPCION (DESDE).
            If IsDate(Mid(TxtRecepcion1.Text, 1, 10)) And Len(TxtRecepcion1.Text) > 2 Then
                strSQL &= " AND FechaRecepcion >= " & ClsConversiones.FormatoFecha(Me.TxtRecepcion1.Text, ClsConversiones.SalidaFecha.FechaDb)
            End If

            'FECHA RECEPCION (HASTA).
            If IsDate(Mid(TxtRecepcion2.Text, 1, 10)) And Len(TxtRecepcion2.Text) > 2 Then
                strSQL &= " AND FechaRecepcion <= " & ClsConversiones.FormatoFecha(Me.TxtRecepcion2.Text, ClsConversiones.SalidaFecha.FechaDb)
            End If

            'CIF EMISOR.
            If Len(Trim(txtCif.Text)) > 0 Then
                If InStr(1, txtCif.Text, "*") > 0 Then
                    strSQL &= " AND CIF Like '" & ClsConversiones.CadenaToSQL(Replace(txtCif.Text, "*", "%")) & "'"
                Else
                    strSQL &= " AND CIF = '" & ClsConversiones.CadenaToSQL(Trim(txtCif.Text)) & "'"
                End If
            End If

            'CLASE IRPF.
            If Len(Trim(Me.cboClaseIRPF.Text)) > 0 Then
                strSQL &= " AND ClaseIRPF = '" & ClsConversiones.CadenaToSQL(Trim(Me.cboClaseIRPF.Text)) & "'"
            End If

            'TIPO IRPF.
            If Len(Trim(cboTipoIRPF.Text)) > 0 Then
                ' Any % is dropped before comparing, so a choice of "15%" filters on '15'.
                strSQL &= " AND TipoIrpf = '" & ClsConversiones.CadenaToSQL(Trim(Replace(cboTipoIRPF.Text, "%", ""))) & "'"
            End If

            'CUOTA IRPF.
            If Len(Trim(TxtFactura0.Text)) > 0 And IsNumeric(TxtFactura0.Text) And OperadorDe(cmbFactura0) <> "" Then
                ' OperadorDe returns the item's own spelling, so this branch runs only for an item
                ' written exactly "Like". It then wraps the amount as '%...%' and matches any
                ' CuotaIRPF containing it.
                If OperadorDe(cmbFactura0) = "Like" Then
                    strSQL &= " AND CuotaIRPF " & OperadorDe(cmbFactura0) & "'%" & ClsConversiones.DecimalesToSQL(TxtFactura0.Text) & "%'"
                Else
                    ' Other operators compare unquoted, e.g. ">" with 100 gives " AND CuotaIRPF >"
                    ' followed by the DecimalesToSQL form of 100.
                    strSQL &= " AND CuotaIRPF " & OperadorDe(cmbFactura0) & ClsConversiones.DecimalesToSQL(TxtFactura0.Text)
                End If

            End If

            'IMPORTE TOTAL factura.
            If Len(Trim(txtFactura1.Text)) > 0 And IsNumeric(txtFactura1.Text) And OperadorDe(cboFactura1) <> "" Then
                strSQL &= " AND ImporteTotal" & OperadorDe(cboFactura1) & ClsConversiones.DecimalesToSQL(txtFactura1.Text)
            End If

            'TIPO IMPUESTO.
            If Len(Trim(cboImpuesto.Text)) > 0 Then
                If IsNumeric(cboImpuesto.Text) Then
                    ' This correlated subquery keeps only invoices with at least one tax row of
                    ' this Tipo. The value is quoted here, while Recargo below is compared
                    ' unquoted.
                    strSQL &= " AND NumArchivo in (SELECT Impuestos.NumArchivo FROM Impuestos WHERE"
                    strSQL &= " Impuestos.NumArchivo = Facturas.NumArchivo AND"
                    strSQL &= " Impuestos.Tipo = '" & DecimalesToSQL(cboImpuesto.Text) & "')"
                End If
            End If

            'TIPO RECARGO.
            If Len(Trim(cboRecargo.Text)) > 0 Then
                If IsNumeric(cboRecargo.Text) Then
                    strSQL &= " AND NumArchivo in (SELECT Impuestos.NumArchivo FROM Impuestos WHERE"
                    strSQL &= " Impuestos.NumArchivo = Facturas.NumArchivo AND"
                    strSQL &= " Impuestos.Recargo = " & DecimalesToSQL(cboRecargo.Text) & ")"
                End If
            End If

            'MONEDA
            If Len(Trim(cboMoneda.Text)) > 0 Then
                ' Keeps only invoices that have a Monedas row whose currency equals the chosen
                ' text.
                strSQL &= " AND NumArchivo in (SELECT NumArchivo FROM Monedas where Moneda='" & ClsConversiones.CadenaToSQL(cboMoneda.Text) & "')"
            End If

            'Bases e impuestos.
            strSQL &= SqlIvas()

            ' When taxes are checked, SqlIvas and SqlImpuestos each add a subquery, and both must
            ' hold. The SqlIvas amounts may match any tax row of the invoice, while SqlImpuestos
            ' requires them on a row of a checked tax.
            strSQL &= SqlImpuestos()

            'PROVEEDOR.
            strSQL &= SqlEntidades()


        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            ' Rethrowing sends the error on to BuscarYCargar, which logs it, shows it and returns
            ' False.
            Throw
        End Try

        Return strSQL
    End Function

    ''' <summary>
    ''' Matches the combo text against its items while ignoring case, and returns the item's own
    ''' text, so a typed "like" yields the item spelled "Like". Text that matches no item gives "",
    ''' and so does a selected empty item; callers read "" as no condition.
    ''' </summary>
    Private Function OperadorDe(ByVal combo As ComboBox) As String
        For Each elemento As Object In combo.Items
            If String.Equals(Convert.ToString(elemento), combo.Text, StringComparison.OrdinalIgnoreCase) Then
                Return Convert.ToString(elemento)
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Quotes each checked supplier through CadenaToSQL into one IN list, e.g. checked A and B give
    ''' " AND Entidad IN  ('A','B')". With none checked, or on an error, which is logged, it returns
    ''' "" and no supplier filter applies.
    ''' </summary>
    Private Function SqlEntidades() As String
        Dim strRet As String = String.Empty
        Try

            Dim strEntidades As String = String.Empty

            Dim bSin As Boolean = True

            For Each it As ListViewItem In lvwProveedores.Items
                If it.Checked Then
                    If bSin = True Then
                        strEntidades = "'" & ClsConversiones.CadenaToSQL(it.Text) & "'"
                        bSin = False
                    Else
                        strEntidades = strEntidades & ",'" & ClsConversiones.CadenaToSQL(it.Text) & "'"
                    End If
                End If
            Next

            If bSin = False Then
                strRet = " AND Entidad IN  (" & strEntidades & ")"
            Else
                strRet = ""

            End If
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
        Return strRet


    End Function

    ''' <summary>
    ''' Puts up to three amount conditions, on Base, CuotaIva and CuotaRec, into one subquery over
    ''' Impuestos joined to Facturas, so all of them must hold on the same tax row. The first
    ''' condition opens the subquery, and the parenthesis is closed only if a condition was added.
    ''' An error is logged, and the text built so far is returned.
    ''' </summary>
    Private Function SqlIvas() As String
        Dim strRet As String = String.Empty

        Dim bFirst As Boolean = True

        Try

            'BASE IMPONIBLE
            If OperadorDe(cboIvas0) <> "" And IsNumeric(txtBaseImp.Text) Then
                If bFirst Then
                    strRet = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Impuestos, Facturas WHERE Facturas.NumArchivo= Impuestos.NumArchivo "
                    ' Example: operator ">" with "100" appends " AND Base>" followed by the
                    ' DecimalesToSQL form of 100.
                    strRet &= " AND Base" & OperadorDe(cboIvas0) & DecimalesToSQL(txtBaseImp.Text)
                    bFirst = False
                Else
                    strRet &= " AND Base" & OperadorDe(cboIvas0) & DecimalesToSQL(txtBaseImp.Text)
                End If
            End If

            'CUOTA IMPUESTO
            If OperadorDe(cboIvas1) <> "" And IsNumeric(txtCuotaImp.Text) Then
                If bFirst Then
                    strRet = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Impuestos, Facturas WHERE Facturas.NumArchivo= Impuestos.NumArchivo "
                    strRet &= " AND CuotaIva" & OperadorDe(cboIvas1) & DecimalesToSQL(txtCuotaImp.Text)
                    bFirst = False
                Else
                    strRet &= " AND CuotaIva" & OperadorDe(cboIvas1) & DecimalesToSQL(txtCuotaImp.Text)
                End If
            End If

            'CUOTA RECARGO
            If OperadorDe(cboIvas2) <> "" And IsNumeric(txtIva2.Text) Then
                If bFirst Then
                    strRet = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Impuestos, Facturas WHERE Facturas.NumArchivo= Impuestos.NumArchivo "
                    strRet &= " AND CuotaRec" & OperadorDe(cboIvas2) & DecimalesToSQL(txtIva2.Text)
                    bFirst = False
                Else
                    strRet &= " AND CuotaRec" & OperadorDe(cboIvas2) & DecimalesToSQL(txtIva2.Text)
                End If
            End If


            If bFirst = False Then
                strRet = strRet & ")"
            Else
                strRet = ""
            End If

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try

        Return strRet

    End Function

    ''' <summary>
    ''' Restricts results to invoices that have a tax row whose Impuesto is one of the checked
    ''' taxes. It adds the same amount conditions as SqlIvas inside this subquery, so they apply to
    ''' that row. With nothing checked it returns "" and ignores the amount fields. It has no error
    ''' handling of its own, so an exception goes up to SqlConsultas.
    ''' </summary>
    Private Function SqlImpuestos() As String
        Dim strImpuestos As String = String.Empty
        Dim bSin As Boolean = True

        If Me.lvwImpuestos.Items.Count > 0 Then
            For x = 0 To Me.lvwImpuestos.Items.Count - 1
                If Me.lvwImpuestos.Items(x).Checked Then
                    If bSin Then
                        strImpuestos = "'" & ClsConversiones.CadenaToSQL(Me.lvwImpuestos.Items(x).Text) & "'"
                        bSin = False
                    Else
                        strImpuestos = strImpuestos & ",'" & ClsConversiones.CadenaToSQL(Me.lvwImpuestos.Items(x).Text) & "'"
                    End If
                End If
            Next
        End If


        If bSin = False Then

            'Tabla Impuestos
            Dim strRet As String =
                " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Facturas, Impuestos "

            strRet &=
                " WHERE Facturas.NumArchivo=Impuestos.NumArchivo AND"

            ' For example, checked taxes A and B give " Impuestos.Impuesto IN ('A','B')".
            strRet = strRet & " Impuestos.Impuesto IN (" & strImpuestos & ")"

            'BASE IMPONIBLE
            If OperadorDe(cboIvas0) <> "" And IsNumeric(txtBaseImp.Text) Then _
                strRet = strRet & " AND Base" & OperadorDe(cboIvas0) & DecimalesToSQL(txtBaseImp.Text)

            'CUOTA IMPUESTO
            If OperadorDe(cboIvas1) <> "" And IsNumeric(txtCuotaImp.Text) Then _
                strRet = strRet & " AND CuotaIva" & OperadorDe(cboIvas1) & DecimalesToSQL(txtCuotaImp.Text)

            'CUOTA RECARGO
            If OperadorDe(cboIvas2) <> "" And IsNumeric(txtIva2.Text) Then _
                strRet = strRet & " AND CuotaRec" & OperadorDe(cboIvas2) & DecimalesToSQL(txtIva2.Text)

            ' Closes the parenthesis opened by "IN (" at the start of the subquery.
            strRet = strRet & ")"

            Return strRet

        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Inserts one Adjuntos row, with all four values quoted through CadenaToSQL. True only means
    ''' that no exception was thrown; the count EjecutaConsulta returns is not checked.
    ''' </summary>
    Private Function SqlInsertarAdjunto(NumArchivo As String, Nombre As String, Ruta As String, IdProceso As String) As Boolean
        Try
            Dim strSql As String = String.Empty

            strSql = "INSERT INTO Adjuntos"
            strSql = strSql & "("
            strSql = strSql & "[NumArchivo],"
            strSql = strSql & "[Nombre],"
            strSql = strSql & "[Ruta],"
            strSql = strSql & "[IdProceso]"
            strSql = strSql & ")"
            strSql = strSql & " VALUES "
            strSql = strSql & "("
            strSql = strSql & "'" & ClsConversiones.CadenaToSQL(NumArchivo) & "',"
            strSql = strSql & "'" & ClsConversiones.CadenaToSQL(Nombre) & "',"
            strSql = strSql & "'" & ClsConversiones.CadenaToSQL(Ruta) & "',"
            strSql = strSql & "'" & ClsConversiones.CadenaToSQL(IdProceso) & "'"
            strSql = strSql & ")"

            AccesoDatos.EjecutaConsulta(strSql)

            Return True
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            Return False
        End Try
    End Function

#End Region

End Class
