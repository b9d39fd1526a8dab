Option Explicit On

''' <summary>
''' Holds the schema and maintenance of five tables (Facturas, Impuestos, Monedas, Ficheros,
''' Adjuntos): it creates them, drops them, empties them, deletes one process's rows, counts
''' invoices and builds an audit query. Each method that touches the database creates its own
''' AccesoDatos.LocalDB and releases it before returning on success, so no connection state is
''' shared between calls. The Boolean methods report any failure only as False, without its cause.
''' </summary>
Public Class ClsTablas

#Region "FUNCIONES PUBLICAS"


    ''' <summary>
    ''' Returns 0 when the reader has no rows. count(*) yields a single row, so the loop keeps that
    ''' one value.
    ''' </summary>
    Public Shared Function TotalFacturasDb() As Long
        ' There is no Try here, so a failed query or conversion propagates to the caller instead
        ' of returning 0.
        Dim conn As New AccesoDatos.LocalDB
        ' The alias cuenta must match the column name read below; renaming one without the other
        ' makes the lookup by name fail.
        Dim lector = conn.EjecutaConsultaReader("Select count(*) As cuenta from Facturas")
        Dim cuenta As Long = 0
        If lector.HasRows Then
            For Each reg In lector
                ' The count arrives as a database value; going through ToString before CLng turns,
                ' for example, an integer 42 into "42" and then 42L.
                cuenta = CLng(reg("cuenta").ToString)
            Next
        End If
        ' The reader is closed before the connection is disconnected and disposed.
        lector.Close()
        conn.Desconectar()
        conn.Dispose()
        conn = Nothing
        lector = Nothing
        Return cuenta
    End Function

    ''' <summary>
    ''' Each statement creates its table only when it is missing, so repeated calls leave existing
    ''' data alone. On failure it returns False, and tables created before the failing statement
    ''' remain.
    ''' </summary>
    Public Shared Function CrearTablasSiNoExisten() As Boolean

        Try
            Dim conn As New AccesoDatos.LocalDB
            ' The connection is opened once and reused for all five statements.
            conn.Conectar()
            ' None of these tables references another, so the creation order carries no
            ' dependency.
            conn.EjecutaConsulta(SqlTablaFacturas)
            conn.EjecutaConsulta(SqlTablaImpuestos)
            conn.EjecutaConsulta(SqlTablaMonedas)
            conn.EjecutaConsulta(SqlTablaFicheros)
            conn.EjecutaConsulta(SqlTablaAdjuntos)
            conn.Desconectar()
            conn.Dispose()
            conn = Nothing

            ' True means every statement ran without throwing, whether or not any table was
            ' actually created.
            Return True
        Catch ex As Exception

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Drops all five tables in one batch. Each drop is guarded by an existence check, so missing
    ''' tables are skipped.
    ''' </summary>
    Public Shared Function BorrarTablas() As Boolean

        Try
            Dim conn As New AccesoDatos.LocalDB
            conn.Conectar()
            ' A single call sends all five guarded drops as one batch.
            conn.EjecutaConsulta(SqlBorrarTablas)
            conn.Desconectar()
            conn.Dispose()
            conn = Nothing

            Return True
        Catch ex As Exception

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the drop batch as one line of SQL; the trailing space on every fragment is what
    ''' separates keywords, since without the one after BEGIN the text would read BEGINDROP.
    ''' </summary>
    Private Shared Function SqlBorrarTablas() As String
        Dim strSql As String = String.Empty
        Try

            ' In SQL Server, sys.tables lists the user tables of the current database, and type
            ' 'U' marks a user table. The check matches by name only, in any schema.
            strSql = "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Facturas' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "DROP TABLE Facturas "
            strSql += "END "
            strSql += "  "
            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Impuestos' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "DROP TABLE Impuestos "
            strSql += "END  "
            strSql += "  "
            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Monedas' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "DROP TABLE Monedas "
            strSql += "END  "
            strSql += "  "
            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Ficheros' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "DROP TABLE Ficheros "
            strSql += "END  "
            strSql += "  "
            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Adjuntos' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "DROP TABLE Adjuntos "
            strSql += "END  "

        Catch ex As Exception
        End Try
        ' The assembled text is returned even if building it raised an error inside the Try.
        Return strSql
    End Function


    ''' <summary>
    ''' Empties all five tables but keeps their structure. Tables that do not exist are skipped.
    ''' </summary>
    Public Shared Function LimpiarTablas() As Boolean
        Try
            Dim conn As New AccesoDatos.LocalDB
            conn.Conectar()
            ' TRUNCATE removes every row in each table, unlike BorrarDatosProceso, which removes
            ' only the rows of one process id.
            conn.EjecutaConsulta(SqlTruncateTablas)
            conn.Desconectar()
            conn.Dispose()
            conn = Nothing

            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same layout as SqlBorrarTablas, with TRUNCATE TABLE in place of DROP TABLE
    ''' inside each existence guard.
    ''' </summary>
    Private Shared Function SqlTruncateTablas() As String
        Dim strSql As String = String.Empty

        strSql = "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Facturas' AND type = 'U') "
        strSql += "BEGIN "
        strSql += "TRUNCATE TABLE Facturas "
        strSql += "END "
        strSql += " "
        strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Impuestos' AND type = 'U') "
        strSql += "BEGIN "
        strSql += "TRUNCATE TABLE Impuestos "
        strSql += "END "
        strSql += " "

        strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Monedas' AND type = 'U') "
        strSql += "BEGIN "
        strSql += "TRUNCATE TABLE Monedas "
        strSql += "END "
        strSql += " "

        strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Ficheros' AND type = 'U') "
        strSql += "BEGIN "
        strSql += "TRUNCATE TABLE Ficheros "
        strSql += "END "
        strSql += " "

        strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Adjuntos' AND type = 'U') "
        strSql += "BEGIN "
        strSql += "TRUNCATE TABLE Adjuntos "
        strSql += "END "


        ' Unlike the drop builder, this one has no Try, so any error while building the string
        ' reaches LimpiarTablas, whose Catch returns False.
        Return strSql
    End Function

    ''' <summary>
    ''' Removes the rows loaded under one process id from every table. An empty id builds an empty
    ''' batch.
    ''' </summary>
    Public Shared Function BorrarDatosProceso(IdProceso As String) As Boolean
        Try
            Dim conn As New AccesoDatos.LocalDB
            conn.Conectar()
            ' A Nothing id makes IdProceso.Length throw inside SqlDeleteProceso; the Try here
            ' catches that and returns False before any SQL runs.
            conn.EjecutaConsulta(SqlDeleteProceso(IdProceso))
            conn.Desconectar()
            conn.Dispose()
            conn = Nothing

            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a batch that deletes the matching rows from each existing table. A ClsProceso id is
    ''' twenty digits with no quote, so the escaping leaves it as is.
    ''' </summary>
    Private Shared Function SqlDeleteProceso(IdProceso As String) As String
        Dim strSql As String = String.Empty

        ' An empty id produces no SQL, so nothing is deleted rather than every row.
        If IdProceso.Length > 0 Then
            ' Doubling quotes keeps the id inside the SQL literal, so ab'c is written as 'ab''c'.
            Dim IdSeguro As String = IdProceso.Replace("'", "''")
            ' All five tables carry an idProceso column, so the same filter applies to each of
            ' them.
            strSql = "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Facturas' AND type = 'U') "
            strSql += "BEGIN "
            ' The id is compared as text, matching the VARCHAR(50) type of the idProceso column.
            strSql += "delete from Facturas where idProceso=" & "'" & IdSeguro & "'"
            strSql += "END "
            strSql += " "
            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Impuestos' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "delete  from Impuestos where idProceso=" & "'" & IdSeguro & "'"
            strSql += "END "
            strSql += " "

            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Monedas' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "delete  from Monedas where idProceso=" & "'" & IdSeguro & "'"
            strSql += "END "
            strSql += " "

            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Ficheros' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "delete  from Ficheros where idProceso=" & "'" & IdSeguro & "'"
            strSql += "END "
            strSql += " "

            strSql += "If EXISTS (SELECT * FROM sys.tables WHERE name = 'Adjuntos' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "delete  from Adjuntos where idProceso=" & "'" & IdSeguro & "'"
            strSql += "END "
        End If


        Return strSql
    End Function

    ''' <summary>
    ''' Builds the guarded CREATE TABLE for Facturas, the only table with a primary key, so
    ''' inserting a second row with an existing NumArchivo fails.
    ''' </summary>
    Private Shared Function SqlTablaFacturas() As String
        Dim strSql As String = String.Empty
        Try

            strSql = "If Not EXISTS (SELECT * FROM sys.tables WHERE name = 'Facturas' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "CREATE TABLE Facturas ("
            ' Only Facturas has a key on NumArchivo. The other tables repeat NumArchivo without a
            ' key, so one file can have many tax, currency, file or attachment rows.
            strSql += "[NumArchivo]         numeric(30,0)       NOT NULL PRIMARY KEY, "
            strSql += "[Cif]                VARCHAR(50)             NULL, "
            strSql += "[Emisor]             VARCHAR(255)            NULL, "
            strSql += "[ClaseIrpf]          VARCHAR(50)             NULL, "
            strSql += "[TipoIrpf]           VARCHAR(18)             NULL, "
            ' FLOAT is approximate, which is why the audit query rounds amounts before comparing
            ' them.
            strSql += "[CuotaIRPF]          FLOAT                   NULL, "
            ' Dates are stored as plain numbers, not as SQL date types.
            strSql += "[FechaEmision]       numeric(30,0)                    NULL, "
            strSql += "[FechaRecepcion]     numeric(30,0)                    NULL, "
            strSql += "[ImporteTotal]       FLOAT                   NULL, "
            strSql += "[NumeroFactura]      VARCHAR(50)             NULL, "
            ' Fichero, Adjuntos and NAdjuntos are unbounded text; NAdjuntos is stored as a string,
            ' not as a number.
            strSql += "[Fichero]            VARCHAR(MAX)            NULL, "
            strSql += "[Adjuntos]           VARCHAR(MAX)            NULL, "
            strSql += "[NAdjuntos]          VARCHAR(MAX)            NULL, "
            strSql += "[Entidad]            VARCHAR(255)            NULL, "
            strSql += "[Tipo]               VARCHAR(10)             NULL, "
            strSql += "[Concepto]           VARCHAR(255)            NULL, "
            strSql += "[IdFactura]          VARCHAR(50)             NULL, "
            strSql += "[BIIrpf]             FLOAT                   NULL, "
            strSql += "[BImponible]         FLOAT                   NULL, "
            ' RutaProceso is limited to 500 characters, so a longer path cannot be stored here.
            strSql += "[RutaProceso]        VARCHAR(500)            NULL, "
            ' VARCHAR(50) holds the 20-character ids built by ClsProceso.
            strSql += "[idProceso]          VARCHAR(50)             NULL "
            ' The last column before this parenthesis has no trailing comma, which SQL requires; a
            ' new column must go before idProceso or bring its own comma.
            strSql += ") "
            strSql += "END "
        Catch ex As Exception

        End Try
        Return strSql
    End Function

    ''' <summary>
    ''' Builds the Ficheros table, which is identical in shape to Adjuntos: a file number, a name, a
    ''' path and the process id.
    ''' </summary>
    Private Shared Function SqlTablaFicheros() As String
        Dim strSql As String = String.Empty
        Try

            strSql = "If Not EXISTS (SELECT * FROM sys.tables WHERE name = 'Ficheros' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "CREATE TABLE Ficheros ("
            strSql += "[NumArchivo]          numeric(30,0)        NOT NULL, "
            strSql += "[Nombre]             VARCHAR(255)             NULL, "
            ' Ruta uses the legacy text type, so no length limit is declared for it, unlike
            ' Nombre.
            strSql += "[Ruta]               text                     NULL, "
            strSql += "[idProceso]          VARCHAR(50)              NULL "
            strSql += ") "
            strSql += "END "
        Catch ex As Exception

        End Try
        Return strSql
    End Function

    Private Shared Function SqlTablaAdjuntos() As String
        Dim strSql As String = String.Empty
        Try

            strSql = "If Not EXISTS (SELECT * FROM sys.tables WHERE name = 'Adjuntos' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "CREATE TABLE Adjuntos ("
            ' NumArchivo is required here but not unique, so one invoice file can list many
            ' attachments.
            strSql += "[NumArchivo]          numeric(30,0)        NOT NULL, "
            strSql += "[Nombre]             VARCHAR(255)             NULL, "
            strSql += "[Ruta]               text                     NULL, "
            strSql += "[idProceso]          VARCHAR(50)              NULL "
            strSql += ") "
            strSql += "END "
        Catch ex As Exception

        End Try
        Return strSql
    End Function

    ''' <summary>
    ''' Holds the tax lines of each invoice. Their Base values are what SqlAuditarBaseImponible adds
    ''' up per NumArchivo.
    ''' </summary>
    Private Shared Function SqlTablaImpuestos() As String
        Dim strSql As String = String.Empty
        Try

            strSql = "If Not EXISTS (SELECT * FROM sys.tables WHERE name = 'Impuestos' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "CREATE TABLE Impuestos "
            strSql += "( "
            strSql += "[NumArchivo]           numeric(30,0)    NOT NULL, "
            strSql += "[Impuesto]             Varchar(255)       NULL, "
            strSql += "[Base]                 float              NULL, "
            strSql += "[Tipo]                 VARCHAR(18)        NULL, "
            ' Recargo is stored as text, while the surcharge rate TipoRec and its amount CuotaRec
            ' are floats.
            strSql += "[Recargo]              VARCHAR(10)        NULL, "
            strSql += "[CuotaIva]             float              NULL, "
            strSql += "[CuotaRec]             float              NULL, "
            strSql += "[TipoRec]              float              NULL, "
            strSql += "[idProceso]            VARCHAR(50)        NULL "
            strSql += ") "
            strSql += "END "
        Catch ex As Exception

        End Try

        Return strSql
    End Function

    ''' <summary>
    ''' Holds the currency data of each invoice: the original amount, the exchange rate and its
    ''' date.
    ''' </summary>
    Private Shared Function SqlTablaMonedas() As String
        Dim strSql As String = String.Empty
        Try

            strSql = "If Not EXISTS (SELECT * FROM sys.tables WHERE name = 'Monedas' AND type = 'U') "
            strSql += "BEGIN "
            strSql += "CREATE TABLE Monedas "
            strSql += "( "
            strSql += "[NumArchivo]            numeric(30,0)     NOT NULL, "
            strSql += "[Moneda]               Varchar(255)      NULL, "
            strSql += "[ImporteOriginal]      float             NULL, "
            strSql += "[Cambio]               float             NULL, "
            ' The exchange date is stored as text of up to 18 characters.
            strSql += "[FechaCambio]          varchar(18)       NULL, "
            strSql += "[idProceso]            VARCHAR(50)       NULL "
            strSql += ") "
            strSql += "END "
        Catch ex As Exception

        End Try

        Return strSql
    End Function

#Region "Auditar errores"

    ''' <summary>
    ''' Lists files whose summed Impuestos bases differ from the invoice's BImponible. The inner
    ''' join leaves out files that have no tax rows.
    ''' </summary>
    Public Shared Function SqlAuditarBaseImponible() As String
        ' Only builds the SQL text; running it is left to the caller, and the query returns one
        ' column, NumArchivo.
        Dim strSql As String = String.Empty
        strSql += "select  resultado.NumArchivo as NumArchivo from (select i.NumArchivo, sum(base) as sumabase, max(f.bimponible) as basetotal, "
        ' The join repeats BImponible on every tax row, so max just takes that single value.
        ' Rounding both sides to 10 decimals absorbs float noise, so bases 100.1 + 50.2 match a
        ' total of 150.3.
        strSql += "Case When round(max(f.BImponible),10) = round(sum(i.Base),10) Then 1 Else 0 End As Auditado "
        strSql += "from impuestos i "
        ' Since NumArchivo is the primary key of Facturas, each tax row joins to at most one
        ' invoice.
        strSql += "inner join Facturas f on i.NumArchivo= f.NumArchivo "
        ' Grouping by file sums every tax row of that file, so bases 100 and 50 against a
        ' BImponible of 200 give 150 versus 200, which marks the file as not audited.
        strSql += "group by i.NumArchivo ) resultado "
        ' If BImponible or every Base of a file is NULL, the equality is not true, the Case yields
        ' 0, and the file is listed as a mismatch.
        strSql += "where resultado.Auditado=0 "

        Return strSql

    End Function

#End Region


#End Region


End Class
