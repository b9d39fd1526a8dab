' Turns the explorer form's search controls into SQL filter fragments and writes invoice, currency
' and tax rows to the database. Each filter builder returns either an empty string or a fragment
' that starts with " AND ", so callers can append it to a WHERE clause. Tax filters match invoices
' through a NumArchivo subquery that joins Impuestos to Facturas. The write methods build
' statements by concatenation, double single quotes in text through SqlTexto, and format decimals
' with ClsConversiones.DecimalesToSQL. Errors are passed to ClsLog.Notificacion and reported to
' the caller as False or an empty string.
Imports System.Text
Imports GdPicture9
Imports ConsultaFicherosConservacionClases

Partial Public Class FrmExplorador
    Inherits System.Windows.Forms.Form

    ' Y esto seguramente no tenga que guardarlo en la base de datos, pero como esto es algo tan específico...

    Private Shared Function SqlTexto(valor As String) As String
        ' Doubles every single quote so the value can sit inside a quoted SQL literal: O'Neil
        ' becomes O''Neil, which the server reads back as O'Neil.
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Accepts the typed operator only when it exactly matches one of the combo's own list entries.
    ''' FindStringExact ignores case, and it returns -1 for free text, which yields an empty string.
    ''' </summary>
    Private Shared Function OperadorSql(combo As ComboBox) As String
        ' An empty result tells every caller to skip the matching numeric condition entirely.
        If combo.Text <> "" AndAlso combo.FindStringExact(combo.Text) >= 0 Then
            Return combo.Text
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds an entity filter from the checked provider rows, for example " AND Entidad IN
    ''' ('A','B')" when A and B are checked.
    ''' </summary>
    Private Function FiltroSqlEntidades() As String
        Try
            Dim sqlEntidades As String = String.Empty
            Dim primeraEntidad As Boolean = True

            For Each item As ListViewItem In lvwProveedores.Items
                If item.Checked Then
                    ' The first checked item starts the list without a leading comma; each later
                    ' item adds ",'text'".
                    If primeraEntidad Then
                        sqlEntidades = "'" & SqlTexto(item.Text) & "'"
                        primeraEntidad = False
                    Else
                        sqlEntidades = sqlEntidades & ",'" & SqlTexto(item.Text) & "'"
                    End If
                End If
            Next
            ' primeraEntidad is still True only when nothing was checked, so no entity restriction
            ' is added.
            If Not primeraEntidad Then
                Return " AND Entidad IN  (" & sqlEntidades & ")"
            Else
                Return ""
            End If
        Catch ex As Exception
            ' After logging, the empty return leaves the search unrestricted by entity.
            ClsLog.Notificacion(New String() {ex.TargetSite.Name, ex.Source, ex.Message})
            Return String.Empty
        End Try
    End Function


    ''' <summary>
    ''' Matches invoices whose tax rows meet up to three numeric conditions. Each condition compares
    ''' a configured column expression with the amount typed in its text box, using the operator
    ''' from the paired combo.
    ''' </summary>
    Private Function FiltroSqlIvas() As String

        Dim sqlImpuestos As String = String.Empty
        Try

            Dim primerImpuesto As Boolean = True
            Dim operador0 As String = OperadorSql(cboIvas0)
            Dim operador1 As String = OperadorSql(cboIvas1)
            Dim operador2 As String = OperadorSql(cboIvas2)

            ' A condition is used only when its combo holds a listed operator and its box holds a
            ' numeric value; otherwise it is left out.
            If operador0 <> "" And IsNumeric(txtBaseImp.Text) Then
                ' The first usable condition opens the subquery, and later ones are appended
                ' inside it. For example, ">=" with base 100 gives " AND NumArchivo IN (SELECT ...
                ' AND " followed by the _Config_BaseImp expression, ">=", and the formatted 100.
                If primerImpuesto Then
                    sqlImpuestos = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Impuestos, Facturas WHERE Facturas.NumArchivo= Impuestos.NumArchivo "
                    sqlImpuestos = sqlImpuestos & " AND " & _Config_BaseImp & operador0 & ClsConversiones.DecimalesToSQL(txtBaseImp.Text)
                    primerImpuesto = False
                Else
                    sqlImpuestos = sqlImpuestos & " AND " & _Config_BaseImp & operador0 & ClsConversiones.DecimalesToSQL(txtBaseImp.Text)
                End If
            End If
            If operador1 <> "" And IsNumeric(txtCuotaImp.Text) Then
                If primerImpuesto Then
                    sqlImpuestos = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Impuestos, Facturas WHERE Facturas.NumArchivo= Impuestos.NumArchivo "
                    sqlImpuestos = sqlImpuestos & " AND " & _Config_CuotaImp & operador1 & ClsConversiones.DecimalesToSQL(txtCuotaImp.Text)
                    primerImpuesto = False
                Else
                    sqlImpuestos = sqlImpuestos & " AND " & _Config_CuotaImp & operador1 & ClsConversiones.DecimalesToSQL(txtCuotaImp.Text)
                End If
            End If
            If operador2 <> "" And IsNumeric(txtIva2.Text) Then
                If primerImpuesto Then
                    sqlImpuestos = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Impuestos, Facturas WHERE Facturas.NumArchivo= Impuestos.NumArchivo "
                    sqlImpuestos = sqlImpuestos & " AND " & _Config_TxtIva2 & operador2 & ClsConversiones.DecimalesToSQL(txtIva2.Text)
                    primerImpuesto = False
                Else
                    sqlImpuestos = sqlImpuestos & " AND " & _Config_TxtIva2 & operador2 & ClsConversiones.DecimalesToSQL(txtIva2.Text)
                End If
            End If
            ' If no condition was used, nothing is returned; otherwise the parenthesis opened by
            ' the subquery is closed.
            If primerImpuesto Then
                sqlImpuestos = ""
            Else
                sqlImpuestos = sqlImpuestos & ")"
            End If

        Catch ex As Exception
            ClsLog.Notificacion(New String() {ex.TargetSite.Name, ex.Source, ex.Message})
        End Try

        Return sqlImpuestos

    End Function


    ''' <summary>
    ''' Restricts results to invoices that have a tax row whose Impuesto is one of the checked
    ''' entries in lvwImpuestos. The same three numeric conditions as FiltroSqlIvas are added inside
    ''' that subquery. The result is built by assigning to the function name.
    ''' </summary>
    Private Function FiltroSqlImpuestos()

        Dim sqlImpuestos As String = String.Empty
        Dim primerImpuesto As Boolean = True

        If lvwImpuestos.Items.Count > 0 Then
            For index As Integer = 0 To lvwImpuestos.Items.Count - 1
                If lvwImpuestos.Items(index).Checked Then
                    If primerImpuesto Then
                        sqlImpuestos = "'" & SqlTexto(lvwImpuestos.Items(index).Text) & "'"
                        primerImpuesto = False
                    Else
                        sqlImpuestos = sqlImpuestos & ",'" & SqlTexto(lvwImpuestos.Items(index).Text) & "'"
                    End If

                End If
            Next
        End If

        ' The subquery is only emitted when at least one tax was checked; the numeric boxes alone
        ' do nothing here.
        If Not primerImpuesto Then
            FiltroSqlImpuestos = " AND NumArchivo IN (SELECT Impuestos.NumArchivo FROM Facturas, Impuestos "
            FiltroSqlImpuestos &= " WHERE Facturas.NumArchivo=Impuestos.NumArchivo AND"
            FiltroSqlImpuestos &= " Impuestos.Impuesto IN (" & sqlImpuestos & ")"

            Dim operador0 As String = OperadorSql(cboIvas0)
            Dim operador1 As String = OperadorSql(cboIvas1)
            Dim operador2 As String = OperadorSql(cboIvas2)

            If operador0 <> "" And IsNumeric(txtBaseImp.Text) Then
                FiltroSqlImpuestos &= " AND " & _Config_BaseImp & operador0 & ClsConversiones.DecimalesToSQL(txtBaseImp.Text)
            End If
            If operador1 <> "" And IsNumeric(txtCuotaImp.Text) Then
                FiltroSqlImpuestos &= " AND " & _Config_CuotaImp & operador1 & ClsConversiones.DecimalesToSQL(txtCuotaImp.Text)
            End If
            If operador2 <> "" And IsNumeric(txtIva2.Text) Then
                FiltroSqlImpuestos &= " AND " & _Config_TxtIva2 & operador2 & ClsConversiones.DecimalesToSQL(txtIva2.Text)
            End If
            ' Closes the subquery parenthesis opened at the start of the fragment.
            FiltroSqlImpuestos &= ")"
        Else
            FiltroSqlImpuestos = ""
        End If

    End Function

    ''' <summary>
    ''' Runs the audit query from ClsTablas and lists each returned NumArchivo on its own line.
    ''' </summary>
    Private Function AuditarBasesImponibles() As String

        Dim sb As StringBuilder = New StringBuilder()
        Try
            Dim dr As SqlClient.SqlDataReader = AccesoDatos.EjecutaConsultaReader(ClsTablas.SqlAuditarBaseImponible)

            ' Enumerating the data reader visits one record per result row, in the order the query
            ' returns them.
            For Each item In dr
                sb.Append(item("NumArchivo"))
                sb.Append(vbNewLine)
            Next

            dr.Close()

            Return sb.ToString

        Catch Exc As Exception

            ' On an error, whatever was collected before the failure is returned.
            Return sb.ToString
        End Try


    End Function


    ''' <summary>
    ''' Writes one Facturas row from the supplied values and returns True when the execute call
    ''' reports a nonzero result. Text values are quoted and escaped, dates go in as raw Long
    ''' numbers, and amounts go through DecimalesToSQL.
    ''' </summary>
    Private Function InsertarFactura(Emisor As String, Cif As String, NumArchivo As String, ClaseIrpf As String _
    , TipoIRPF As String, Cuotairpf As Decimal, FechaEmision As Long, FechaRecepcion As Long, ImporteTotal As Decimal _
    , NumeroFactura As String, Fichero As String, Adjuntos As String, NombreAdjuntos As String _
    , Entidad As String, Tipo As String, Concepto As String, IdFactura As String, RutaProceso As String, IdProceso As String) As Boolean

        Try

            Dim cSQL As String = String.Empty

            cSQL = "INSERT INTO Facturas"
            cSQL = cSQL & "("
            cSQL = cSQL & "[NumArchivo],"
            cSQL = cSQL & "[Emisor],"
            cSQL = cSQL & "[Cif],"
            cSQL = cSQL & "[ClaseIrpf],"
            cSQL = cSQL & "[TipoIrpf],"
            cSQL = cSQL & "[CuotaIrpf],"
            cSQL = cSQL & "[FechaEmision],"
            cSQL = cSQL & "[FechaRecepcion],"
            cSQL = cSQL & "[ImporteTotal],"
            cSQL = cSQL & "[NumeroFactura],"
            cSQL = cSQL & "[Fichero],"
            cSQL = cSQL & "[Adjuntos],"
            ' The NombreAdjuntos argument is stored in the NAdjuntos column.
            cSQL = cSQL & "[NAdjuntos],"
            cSQL = cSQL & "[Entidad],"
            cSQL = cSQL & "[Tipo],"
            cSQL = cSQL & "[Concepto],"
            cSQL = cSQL & "[IdFactura],"
            cSQL = cSQL & "[RutaProceso],"
            cSQL = cSQL & "[IdProceso]"
            cSQL = cSQL & ")"

            cSQL = cSQL & " VALUES "

            cSQL = cSQL & "("
            cSQL = cSQL & "'" & SqlTexto(NumArchivo) & "',"
            cSQL = cSQL & "'" & SqlTexto(Emisor) & "',"
            cSQL = cSQL & "'" & SqlTexto(Cif) & "',"
            cSQL = cSQL & "'" & SqlTexto(ClaseIrpf) & "',"
            cSQL = cSQL & "'" & SqlTexto(TipoIRPF) & "',"
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(Cuotairpf) & ","
            cSQL = cSQL & FechaEmision & ","
            cSQL = cSQL & FechaRecepcion & ","
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(ImporteTotal) & ","
            ' Slashes are removed from the invoice number before it is stored, so "A/15" is saved
            ' as "A15".
            cSQL = cSQL & "'" & SqlTexto(NumeroFactura.Replace("/", "")) & "',"
            cSQL = cSQL & "'" & SqlTexto(Fichero) & "',"
            cSQL = cSQL & "'" & SqlTexto(Adjuntos) & "',"
            cSQL = cSQL & "'" & SqlTexto(NombreAdjuntos) & "',"
            cSQL = cSQL & "'" & SqlTexto(Entidad) & "',"
            cSQL = cSQL & "'" & SqlTexto(Tipo) & "',"
            cSQL = cSQL & "'" & SqlTexto(Concepto) & "',"
            cSQL = cSQL & "'" & SqlTexto(IdFactura) & "',"
            cSQL = cSQL & "'" & SqlTexto(RutaProceso) & "',"
            cSQL = cSQL & "'" & SqlTexto(IdProceso) & "'"
            cSQL = cSQL & ")"

            Dim WK As Integer = AccesoDatos.EjecutaConsulta(cSQL)

            ' The Integer is read as a Boolean, so any nonzero count, not only 1, counts as
            ' success.
            If WK Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ClsLog.Notificacion(New String() {ex.TargetSite.Name, ex.Source, ex.Message})
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Writes the currency row linked to an invoice by NumArchivo, including the original amount
    ''' and the exchange rate. The result is True whenever no exception is raised, whatever count
    ''' the execute call returns.
    ''' </summary>
    Private Function InsertarMoneda(NumArchivo As String, Moneda As String, ImporteOriginal As Decimal,
                                    Cambio As Decimal, FechaCambio As String, IdProceso As String)

        Try

            Dim cSQL As String = String.Empty

            cSQL = "INSERT INTO Monedas"
            cSQL = cSQL & "("
            cSQL = cSQL & "NumArchivo,"
            cSQL = cSQL & "Moneda,"
            cSQL = cSQL & "ImporteOriginal,"
            cSQL = cSQL & "Cambio,"
            cSQL = cSQL & "FechaCambio,"
            cSQL = cSQL & "IdProceso"
            cSQL = cSQL & ")"

            cSQL = cSQL & " VALUES "

            cSQL = cSQL & "("
            cSQL = cSQL & "'" & SqlTexto(NumArchivo) & "',"
            cSQL = cSQL & "'" & SqlTexto(Moneda) & "',"
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(ImporteOriginal) & ","
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(Cambio) & ","
            cSQL = cSQL & "'" & SqlTexto(FechaCambio) & "',"
            cSQL = cSQL & "'" & SqlTexto(IdProceso) & "'"

            cSQL = cSQL & ")"

            AccesoDatos.EjecutaConsulta(cSQL)

            Return True

        Catch ex As Exception
            ClsLog.Notificacion(New String() {ex.TargetSite.Name, ex.Source, ex.Message})
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Writes one tax line for an invoice: the base, the rate, the VAT amount and the optional
    ''' surcharge. Callers add one row per tax, and all rows share the invoice's NumArchivo.
    ''' </summary>
    Private Function InsertarImpuestos(NumArchivo As String, Impuesto As String, Base As Decimal, Tipo As Decimal,
                                       Recargo As Boolean, CuotaIva As Decimal, CuotaRec As Decimal, TipoRec As Decimal, IdProceso As String)
        Try

            Dim cSQL As String = String.Empty

            cSQL = "INSERT INTO Impuestos"
            cSQL = cSQL & "("
            cSQL = cSQL & "NumArchivo,"
            cSQL = cSQL & "Impuesto,"
            cSQL = cSQL & "Base,"
            cSQL = cSQL & "Tipo,"
            cSQL = cSQL & "Recargo,"
            cSQL = cSQL & "CuotaIva,"
            cSQL = cSQL & "CuotaRec,"
            cSQL = cSQL & "TipoRec,"
            cSQL = cSQL & "IdProceso"
            cSQL = cSQL & ")"

            cSQL = cSQL & " VALUES "

            cSQL = cSQL & "("
            cSQL = cSQL & "'" & SqlTexto(NumArchivo) & "',"
            cSQL = cSQL & "'" & SqlTexto(Impuesto) & "',"
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(Base) & ","
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(Tipo) & ","
            ' The surcharge flag is stored as the quoted text '1' or '0' rather than as a bare
            ' number.
            cSQL = cSQL & "'" & IIf(Recargo, 1, 0) & "'" & ","
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(CuotaIva) & ","
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(CuotaRec) & ","
            cSQL = cSQL & ClsConversiones.DecimalesToSQL(TipoRec) & ","
            cSQL = cSQL & "'" & SqlTexto(IdProceso) & "'"

            cSQL = cSQL & ")"

            ' The affected-row count is ignored here; only an exception makes this method return
            ' False.
            AccesoDatos.EjecutaConsulta(cSQL)

            Return True

        Catch ex As Exception
            ClsLog.Notificacion(New String() {ex.TargetSite.Name, ex.Source, ex.Message})
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Sets both BImponible and BIIrpf to the same value for one invoice. It succeeds only when
    ''' exactly one row is updated.
    ''' </summary>
    Private Function ActualizarBaseImponible(NumArchivo As String, valor As Decimal) As Boolean

        Dim cSQL As String
        Dim WK As Integer

        Try

            ' An empty or missing NumArchivo returns False without touching the database, since an
            ' empty key would match no intended row.
            If String.IsNullOrEmpty(NumArchivo) Then
                Return False
            End If

            ' The decimal is sent inside quotes here, unlike the insert methods, which send it
            ' bare.
            cSQL = "UPDATE Facturas SET BImponible='" & ClsConversiones.DecimalesToSQL(valor) & "', "
            cSQL = cSQL & "BIIrpf='" & ClsConversiones.DecimalesToSQL(valor) & "' WHERE "
            cSQL = cSQL & "NumArchivo='" & SqlTexto(NumArchivo) & "'"

            WK = AccesoDatos.EjecutaConsulta(cSQL)

            ' Zero rows (unknown NumArchivo) or several rows (duplicate NumArchivo) both give
            ' False.
            If WK = 1 Then
                Return True

            Else
                Return False

            End If

        Catch ex As Exception
            cSQL = Nothing
            ClsLog.Notificacion(New String() {ex.TargetSite.Name, ex.Source, ex.Message})
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Joins the text of the list view's checked items with commas, as is and without quoting, so A
    ''' and B give "A,B". With nothing checked, it returns an empty string.
    ''' </summary>
    Private Function GetListViewItemsCheckeados(ByVal objeto As ListView) As String
        Dim Checkeados As ListView.CheckedListViewItemCollection = objeto.CheckedItems

        Dim lista As String = String.Empty

        For Each item As ListViewItem In Checkeados
            If item.Checked Then
                lista = lista & item.Text & ","
            End If
            ' Lets the form process pending window messages between items, so the UI stays
            ' responsive on long lists.
            Application.DoEvents()
        Next

        ' Removes the single trailing comma left by the loop.
        If Len(lista) > 0 Then
            If lista.Substring(lista.Length - 1) = "," Then
                lista = lista.Substring(0, lista.Length - 1)
            End If
        End If

        Return lista

    End Function

End Class
