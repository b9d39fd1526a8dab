' Sets up the explorer window and shows the file chosen in its lists. The constructor registers
' the imaging library's license keys and makes sure the per-user temp folder exists. Load then
' builds the logging and translation objects, clears old work from the temp folder and copies the
' viewer file into it. It quits if that copy is missing or another instance runs, checks for SQL
' Server LocalDB (installing it and relaunching with "restaurar" when absent), and connects.
' Picking a row resolves a path, downloads remote files into a working folder, then shows PDFs in
' GdViewer or XMLs as HTML in WebBrowser1, while _buscar blocks closing and attachment reloads.
Imports System.ComponentModel
Imports System.IO
Imports ConsultaFicherosConservacionClases

Partial Public Class FrmExplorador
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' While True, closing the window is cancelled and selecting an invoice does not reload its
    ''' attachments; the Buscar property reads and writes it.
    ''' </summary>
    Private _buscar As Boolean = False
    ''' <summary>
    ''' Set in Load from the first command-line argument; True skips the LocalDB check.
    ''' </summary>
    Private restaurar As Boolean = False
    Private sortColumn As Integer = 0
    Private _intZoom As Integer = 0
    ''' <summary>
    ''' The process's current directory when the form is created; Load copies the viewer file from
    ''' here and InstalarSqlLocalDb looks for the installer here.
    ''' </summary>
    Private _DirectorioEjecucion = My.Computer.FileSystem.CurrentDirectory
    Private _DirectorioPrograma = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\DorvalixConsulta"
    ''' <summary>
    ''' Folder in the user's documents where the log is saved when the form is disposed.
    ''' </summary>
    Private _DirectorioDocumentos = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\DorvalixConsulta"
    ''' <summary>
    ''' GetTempPath ends with a separator, so appending the app name gives a subfolder of the user
    ''' temp folder; attachment working folders are built inside it from column 3 of the attachments
    ''' list.
    ''' </summary>
    Private _DirectorioTemp = Path.GetTempPath() & _Config_AppNombre
    Private _Identificador As String = String.Empty
    ''' <summary>
    ''' Navigated to in place of a file that cannot be found, in both the PDF and XML paths.
    ''' </summary>
    Private _Fichero404 As String = String.Empty
    ''' <summary>
    ''' Set by SeleccionFichero just before a PDF is loaded or an existing XML is shown.
    ''' </summary>
    Private UltimoFicheroSeleccionado As String = String.Empty
    ''' <summary>
    ''' Resets the viewer area before each selection: it hides both viewer containers, the open
    ''' buttons and the button bar, and uncollapses both split panels, so SeleccionFichero only has
    ''' to show what fits the file type.
    ''' </summary>
    Private ControlesInvisible = Sub()
                                     ContGdViewer.Visible = False
                                     ContWbViewer.Visible = False
                                     GdViewer.Visible = True

                                     SplitContainer1.Panel1Collapsed = False
                                     SplitContainer1.Panel2Collapsed = False
                                     BtnAbrirXml.Visible = False
                                     BtnAbrirPdf.Visible = False
                                     ContBtnDir.Visible = False

                                 End Sub

    Public Property Detalles() As String
        Get
            Return _Detalles
        End Get
        Set(ByVal value As String)
            _Detalles = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True when the form is disposed.
    ''' </summary>
    Public Property Cancelar() As Boolean
        Get
            Return _Cancelar
        End Get
        Set(ByVal value As Boolean)
            _Cancelar = value
        End Set
    End Property
    Public Property Buscar() As Boolean
        Get
            Return _buscar
        End Get
        Set(ByVal value As Boolean)
            _buscar = value
        End Set
    End Property

#End Region
#Region "Constructor"

    Public Sub New()
        Try
            ' Llamada necesaria para el Diseñador
            InitializeComponent()

            ' All keys are registered before any viewer is used; the manager object is dropped
            ' once registration ends.
            Dim gpic As New GdPicture9.LicenseManager
            gpic.RegisterKEY("GDPICTURE_LICENSE_KEY_1")
            gpic.RegisterKEY("GDPICTURE_LICENSE_KEY_2")
            gpic.RegisterKEY("GDPICTURE_LICENSE_KEY_3")
            gpic.RegisterKEY(_Config_LicenciaGdViewer)
            gpic = Nothing

            ' When the folder still cannot be made the application exits; any exception here is
            ' only shown, and construction carries on.
            CreacionDirectorioTemporal()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the subfolders and top-level .zip files left in the temp folder. An entry is removed
    ''' only when its upper-cased path contains both the temp path and the app name, and nothing is
    ''' removed when the temp path is 15 characters or fewer. Every error is swallowed, so one
    ''' locked entry ends the loop and leaves the entries after it.
    ''' </summary>
    Private Sub MantenimientoDirectorio()
        Try
            Dim nombreDirectorio As String = String.Empty
            ' Directorios
            If Directory.GetDirectories(_DirectorioTemp).Count > 0 Or My.Computer.FileSystem.GetFiles(_DirectorioTemp, FileIO.SearchOption.SearchTopLevelOnly, "*.zip").Count > 0 Then
                For Each directorio As String In Directory.GetDirectories(_DirectorioTemp)
                    nombreDirectorio = UCase(directorio)
                    If nombreDirectorio.Contains(UCase(_DirectorioTemp)) And nombreDirectorio.Contains(UCase(_Config_AppNombre)) And Len(_DirectorioTemp) > 15 Then
                        Directory.Delete(directorio, True)
                    End If
                Next
                ' Ficheros Zip
                For Each archivo As String In My.Computer.FileSystem.GetFiles(_DirectorioTemp, FileIO.SearchOption.SearchTopLevelOnly, "*.zip")
                    nombreDirectorio = UCase(archivo)
                    If nombreDirectorio.Contains(UCase(_DirectorioTemp)) And nombreDirectorio.Contains(UCase(_Config_AppNombre)) And Len(_DirectorioTemp) > 15 Then
                        System.IO.File.Delete(archivo)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub CreacionDirectorioTemporal()
        If Not Directory.Exists(_DirectorioTemp) Then
            Directory.CreateDirectory(_DirectorioTemp)
        End If

        If Not Directory.Exists(_DirectorioTemp) Then
            Me.Hide()
            Me.Close()
            Application.ExitThread()
            Application.Exit()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The order matters: the log and translator come first because every later step logs or
    ''' translates, cleanup runs before the viewer copy, and the LocalDB check precedes the
    ''' connection, which precedes setting the interface state.
    ''' </summary>
    Private Sub FrmExplorador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim origen As String = String.Empty
            Dim destino As String = String.Empty

            LvFacturas.View = View.Details
            LvAdjuntos.View = View.Details

            ' Lets pending window messages run before the setup work starts.
            Application.DoEvents()
            ClsLog = New ClsNotificaciones
            _translator = New ClsLg
            _translator.SetIdioma = ClsLg.Idioma.Español

            LogFicherosErrores = New ClsNotificaciones
            ClsProceso = New ClsProceso
            ClsDirectorios = New ClsDirectorios
            LogFicherosOk = New ClsNotificaciones
            ClsLog.FormatoSalida = ClsNotificaciones.TipoSalida.Edas
            LogFicherosOk.FormatoSalida = ClsNotificaciones.TipoSalida.Normal
            LogFicherosErrores.FormatoSalida = ClsNotificaciones.TipoSalida.Normal
            ClsLog.MostrarErrores = True
            ' ===========================================================================================================================
            ClsLog.Notificacion(_translator.Traduce(ClsLg.V._ClsLogMsg_NuevaInstancia))

            MantenimientoDirectorio()
            ClsLog.Notificacion("Mantenimiento directorio", True)

            ' The viewer file is copied only when the temp folder has no copy yet, so later runs
            ' reuse the copy already there.
            origen = System.IO.Path.Combine(_DirectorioEjecucion, _config_NombreVisor)
            destino = System.IO.Path.Combine(_DirectorioTemp, _config_NombreVisor)
            If Not System.IO.File.Exists(destino) Then
                System.IO.File.Copy(origen, destino, True)
                ClsLog.Notificacion("Fichero Copiado", origen, destino)
            End If

            ' Shuts down when the viewer copy is absent or EnEjecucion() returns True.
            If Not File.Exists(destino) Or EnEjecucion() Then
                ' Each condition is tested again so each failure shows its own message;
                ' EnEjecucion queries the process list a second time.
                If Not File.Exists(destino) Then
                    MsgBox(_translator.Traduce(ClsLg.V._Error_NoExisteVisor), MsgBoxStyle.Critical)
                End If

                If EnEjecucion() Then
                    MsgBox(_translator.Traduce(ClsLg.V._Msg_InstanciaEnEjecucion), MsgBoxStyle.OkOnly)
                End If
                Me.Hide()
                Me.Close()
                Application.ExitThread()
                Application.Exit()
            End If

            ' The configured size also becomes the minimum size, so the user cannot shrink the
            ' window below it.
            SizeForm.Width = _Config_SizeWidth
            SizeForm.Height = _Config_SizeHeight
            Me.Text = _Config_AppTitulo

            MinimumSize = SizeForm

            ClsLog.Notificacion("Comprobación", _NombreSqlLocalDB)

            ' Comprobaciones previas y actualizaciones de Base de Datos
            restaurar = False

            ' The argument "restaurar", given by the relaunch below, sets restaurar, so the
            ' relaunch skips the LocalDB check.
            If Environment.GetCommandLineArgs.Length > 1 Then
                Dim restaurarCode As String = Environment.GetCommandLineArgs(1)
                If LCase(restaurarCode) = "restaurar" Then
                    restaurar = True
                End If
            End If

            If restaurar = False Then

                ' Runs "SqlLocalDB.exe info MSSQLLocalDB" and looks for "nombre:" in the output,
                ' ignoring case. Output without that text, or a tool that cannot be started,
                ' counts as LocalDB missing.
                If Not EjecutarConsultar("SqlLocalDB.exe", "info MSSQLLocalDB", "nombre:", "") Then
                    'Comprobar que se encuentra instalado sql localDB
                    Dim resp As MsgBoxResult
                    Dim msgText As String = _translator.Traduce(ClsLg.V._Msg_SeRequiereUnComplemento)
                    resp = MsgBox(msgText, MsgBoxStyle.Information Or MsgBoxStyle.YesNo)
                    ' Answering No ends the application without installing.
                    If resp = MsgBoxResult.No Then
                        Me.Hide()
                        Me.Close()
                        Application.ExitThread()
                        Application.Exit()
                        Exit Sub
                    End If

                    ' Installs LocalDB, creates the instance, then starts a new process with
                    ' "restaurar" so it skips this check. Process.Start still runs after
                    ' Application.Exit because the method continues until Exit Sub.
                    InstalarSqlLocalDb()
                    ' =====================================
                    ' Se crea una nueva instacia
                    ' =====================================
                    CrearInstancia()
                    ClsLog.Notificacion("Instalación de Complemento")
                    Me.Hide()
                    Me.Close()
                    Application.ExitThread()
                    Application.Exit()
                    ClsLog.Notificacion("Reinicio de Aplicación")
                    Process.Start(Application.ExecutablePath, "restaurar")
                    Exit Sub
                End If

            End If

            ' Se crea la conexión
            AccesoDatos = New AccesoDatos.LocalDB
            ' A connection of Nothing ends the application before any interface state is set.
            SqlConexionActiva = AccesoDatos.Conectar()

            If IsNothing(SqlConexionActiva) Then
                MsgBox("Conexión no Establecida con la base de datos", MsgBoxStyle.Information)
                Application.ExitThread()
                Application.Exit()
                Exit Sub
            End If

            ' Comprobaciones previas y de instalación
            Dim processName As String = Process.GetCurrentProcess.ProcessName
            ' Counts processes with this name, the current one included, so two or more closes
            ' this window.
            Dim processes As Process() = Process.GetProcessesByName(processName)
            If processes.Length >= 2 Then
                Me.Close()
                Me.Hide()
                Application.ExitThread()
                Application.Exit()
            End If

            ' Resize runs between the two states so the list columns are sized to the current
            ' window width before the interface becomes active.
            EstadoInterfaz(EstadosInterfaz.Inicializar)
            FrmExplorador_Resize(sender, e)

            EstadoInterfaz(EstadosInterfaz.Activo)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Another instance of the program is running.
    ''' </summary>
    Private Function EnEjecucion() As Boolean
        ' The current process is in the list, so a count above 1 means another copy is running.
        Return Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
    End Function

    ''' <summary>
    ''' Runs a program, reads its output and says whether it contains the text searched for,
    ''' whatever its case. A program that cannot be run gives False.
    ''' </summary>
    Private Function EjecutarConsultar(ByVal Programa As String, ByVal Argumentos As String, ByVal Buscar As String, ByVal Directorio As String) As Boolean
        Try
            ' No shell, hidden window and redirected output. The output is read to the end before
            ' WaitForExit, so a full output pipe cannot leave both processes waiting on each
            ' other.
            Dim Inicio As New ProcessStartInfo(Programa, Argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True}
            ' An empty folder leaves the working directory unchanged.
            If Len(Directorio) > 0 Then Inicio.WorkingDirectory = Directorio
            Using Proceso As Process = Process.Start(Inicio)
                Dim Salida As String = Proceso.StandardOutput.ReadToEnd()
                Proceso.WaitForExit()
                ClsLog.Notificacion(Programa, Argumentos, Salida)
                ' Example: an output of "Nombre: MSSQLLocalDB" searched for "nombre:" gives True,
                ' because the comparison ignores case.
                Return Salida.IndexOf(Buscar, StringComparison.OrdinalIgnoreCase) >= 0
            End Using
        Catch ex As Exception
            ' Any failure, such as a program that cannot be found, is logged and reads as "text
            ' not found".
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the SQL Server LocalDB installer shipped beside the program and waits for it; the
    ''' user accepts its terms in the installer.
    ''' </summary>
    Private Sub InstalarSqlLocalDb()
        Try
            Dim Instalador As String = Path.Combine(_DirectorioEjecucion, _Config_InstaladorSqlLocalDB)
            ' The installer path is quoted so spaces in it survive; WaitForExit blocks the UI
            ' thread until msiexec ends, and a failure is only logged, so Load still goes on to
            ' CrearInstancia.
            Process.Start("msiexec", "/i """ & Instalador & """").WaitForExit()
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates and starts the LocalDB instance the connection targets.
    ''' </summary>
    Private Sub CrearInstancia()
        ' "create <name> -s" creates the instance and starts it; the result of the search is not
        ' used.
        EjecutarConsultar("SqlLocalDB.exe", "create " & _NombreSqlLocalDB & " -s", _NombreSqlLocalDB, "")
    End Sub

    ''' <summary>
    ''' The window cannot be closed while a load runs.
    ''' </summary>
    Private Sub FrmExplorador_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If _buscar Then
            MsgBox(_translator.Traduce(ClsLg.V._Error_NoSePuedeCerrar), MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both the form and the split container resize, so all three lists get their column
    ''' layout again whenever either size changes.
    ''' </summary>
    Private Sub FrmExplorador_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize, SplitContainer1.Resize
        Try

            ListViewFormato(LvFacturas, TipoListView.Factura)
            ListViewFormato(LvFicherosAbiertos, TipoListView.Fichero)
            ListViewFormato(LvAdjuntos, TipoListView.Adjuntos)

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Cancelar, saves the log to the documents folder under a name formatted from the current
    ''' time, deletes the working folders and drops references. Any error ends the rest silently, so
    ''' a failed log save also skips the folder removal.
    ''' </summary>
    Private Sub FrmExplorador_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            Me.Cancelar = True
            ClsLog.GuardarLog(Path.Combine(_DirectorioDocumentos, Format(Now, _Config_FormatoFicheroSalida) & _Config_ExtensionLOG))

            ClsDirectorios.BorrarDirectoriosTrabajo()
            If Not IsNothing(WebBrowser1) Then
                WebBrowser1 = Nothing
            End If
            If Not IsNothing(ClsDirectorios) Then
                ClsDirectorios = Nothing
            End If
            If Not IsNothing(SizeForm) Then
                SizeForm = Nothing
            End If
            If Not IsNothing(ClsProceso) Then
                ClsProceso = Nothing
            End If

            If Not IsNothing(AccesoDatos) Then
                AccesoDatos = Nothing
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the sender's name matches the attachments list name, then opens the path in
    ''' column 2 through the shell with its associated program; a missing focused item throws and is
    ''' only logged.
    ''' </summary>
    Private Sub LvFacturas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvFacturas.DoubleClick
        Try
            Dim ficheroRuta As String = Nothing
            Dim ficheroNombre As String = Nothing
            Dim lsv As ListView = sender

            If lsv.Name = _objeto_LvAdjuntos Then
                ficheroNombre = lsv.Items(lsv.FocusedItem.Index).SubItems(0).Text
                ficheroRuta = lsv.Items(lsv.FocusedItem.Index).SubItems(2).Text
                System.Diagnostics.Process.Start(ficheroRuta)
            End If

        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Shared by both lists. Selecting an invoice reads its columns and reloads attachments;
    ''' selecting an attachment reads its path and working folder. Either way the path may then be
    ''' downloaded and is shown by extension.
    ''' </summary>
    Private Sub Listview_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvAdjuntos.SelectedIndexChanged, LvFacturas.SelectedIndexChanged
        Dim lsv As ListView = sender
        Dim ficheroRuta As String = Nothing
        Dim ficheroTexto As String = Nothing
        Dim ficheroEntrada As String = Nothing
        Dim nuevoArchivo As String = Nothing
        Dim extension As String = Nothing
        Dim ListaItemCheck As String = Nothing
        Dim dirTrabajo As String = Nothing

        Try
            ControlesInvisible.Invoke()

            If lsv.Name = _objeto_LvFacturas Then
                ' The attachment headers and layout are rebuilt before CargarAdjuntos fills the
                ' list for the new invoice.
                ListviewCabecera(LvAdjuntos, TipoListView.Adjuntos)
                ListViewFormato(LvAdjuntos, TipoListView.Adjuntos)

                lsv.Items(lsv.FocusedItem.Index).Selected = True

                ficheroTexto = lsv.Items(lsv.FocusedItem.Index).SubItems(0).Text
                ' Column 0 is the invoice text, 10 its file path, 11 its working folder, and 12
                ' the text shown in LblEmisor.
                ficheroRuta = lsv.Items(lsv.FocusedItem.Index).SubItems(10).Text
                dirTrabajo = lsv.Items(lsv.FocusedItem.Index).SubItems(11).Text
                LblEmisor.Text = lsv.Items(lsv.FocusedItem.Index).SubItems(12).Text

                If Not _buscar Then
                    ListaItemCheck = GetListViewItemsCheckeados(LvFacturas)
                    ' The focused invoice comes first and is joined by a comma to the checked
                    ' list, so "A" with checked text "B,C" loads attachments for "A,B,C".
                    If Len(ListaItemCheck) > 0 Then
                        CargarAdjuntos(ficheroTexto & "," & ListaItemCheck)
                    Else
                        CargarAdjuntos(ficheroTexto)
                    End If
                End If
            End If

            If lsv.Name = _objeto_LvAdjuntos Then
                ficheroRuta = lsv.Items(lsv.FocusedItem.Index).SubItems(2).Text
                ' The attachment's working folder is its column 3 name inside the temp folder.
                dirTrabajo = Path.Combine(_DirectorioTemp, lsv.Items(lsv.FocusedItem.Index).SubItems(3).Text)
            End If

            ' A path containing "//" or "\\" is downloaded first. The working-folder prefix is
            ' removed, the new name is the formatted current time followed by the file name, and
            ' the file lands in the working folder. With a time text "T", "x.pdf" becomes
            ' dirTrabajo\Tx.pdf. A path without an extension is not downloaded and stays as it
            ' was.
            If (ficheroRuta.Contains("//") Or ficheroRuta.Contains("\\")) Then
                ficheroRuta = ficheroRuta.Replace(dirTrabajo & "\", "")
                nuevoArchivo = Format(Now, _Config_FormatoFicheroDescarga) & Path.GetFileName(ficheroRuta)
                ficheroEntrada = Path.Combine(dirTrabajo, nuevoArchivo)
                extension = Path.GetExtension(ficheroEntrada)
                If Len(extension) > 0 Then
                    If DescargarFichero(ficheroRuta, ficheroEntrada) Then
                        ' After a successful download the local copy replaces the remote path for
                        ' the extension check below.
                        ficheroRuta = ficheroEntrada
                        WebBrowser1.Navigate(ficheroRuta)
                    End If
                End If
            End If

            ' The attachments list is hidden while the viewer loads and shown again afterwards.
            LvAdjuntos.Visible = False

            ' The lower-cased extension picks the viewer; any other extension leaves the viewer
            ' area as ControlesInvisible reset it.
            Select Case Path.GetExtension(ficheroRuta.ToLower)
                Case _Config_ExtensionPDF
                    SeleccionFichero(ficheroRuta, TipoFichero.pdf)
                Case _Config_ExtensionXML
                    SeleccionFichero(ficheroRuta, TipoFichero.xml)
            End Select
            LvAdjuntos.Visible = True
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try

        lsv = Nothing
        ficheroRuta = Nothing
        ficheroEntrada = Nothing
        ficheroTexto = Nothing
    End Sub
    ''' <summary>
    ''' Turns a download exception into False after logging it, so the caller keeps the remote path.
    ''' </summary>
    Private Function DescargarFichero(ByVal ficheroEntrada As String, ByVal FicheroSalida As String) As Boolean
        Try
            ClsDescargarFichero.DescargarFichero(ficheroEntrada, FicheroSalida)
            Return True
        Catch ex As Exception
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows one file in the viewer area. A PDF goes into GdViewer, and a result of "FileNotFound"
    ''' switches to WebBrowser1 with the not-found page. An XML is turned into a cached HTML file
    ''' next to it and shown in WebBrowser1. Errors are both shown and logged.
    ''' </summary>
    Private Sub SeleccionFichero(ByVal Ruta As String, ByVal tipo As TipoFichero)
        Dim dirTrabajo As String = Nothing
        Dim ficheroHtml As String = Nothing
        Dim ficheroTemporalXml As String = Nothing
        Dim resul As String = Nothing

        Dim Xml As ClsTranformarXml

        Try
            Application.DoEvents()

            If tipo = TipoFichero.pdf Then
                ContBtnDir.Visible = True
                BtnAbrirPdf.Visible = True
                ContGdViewer.Visible = True
                GdViewerAccion(FuncionesGdViewer.Primera)
                ContGdViewer.Dock = DockStyle.Fill

                With GdViewer
                    .SetLicenseNumber(_Config_LicenciaGdViewer)
                    .Visible = True
                    .Tag = 1
                    UltimoFicheroSeleccionado = Ruta
                    ' DisplayFromFile's result is compared as text; only "FileNotFound" triggers
                    ' the web-page fallback.
                    resul = .DisplayFromFile(Ruta).ToString()
                    If Not resul = "FileNotFound" Then

                    Else
                        Ruta = _Fichero404
                        ContGdViewer.Visible = False
                        ContWbViewer.Dock = DockStyle.Fill
                        ContWbViewer.Visible = True
                        WebBrowser1.Navigate(Ruta)
                    End If
                    ' Zoom, form fields and first page are applied even after the fallback; then
                    ' the page buttons start at page 1 of PageCount and the zoom fits the viewer.
                    .ZoomIN()
                    .PdfDisplayFormField = False
                    .DisplayFirstPage()
                    .Refresh()
                End With

                BotonesPDF(BtnPrimera, BtnAnterior, BtnSiguiente, BtnUlt, 1, GdViewer.PageCount)

                GdViewerAccion(FuncionesGdViewer.SetZoomFitViewer)

            End If

            ' ================================================================================================================
            ' El fichero es un XML
            ' ================================================================================================================
            If tipo = TipoFichero.xml Then
                ContBtnDir.Visible = False
                ContWbViewer.Dock = DockStyle.Fill
                WebBrowser1.Dock = DockStyle.Fill

                ' Fichero temporal
                dirTrabajo = Path.GetDirectoryName(Ruta)
                ' The HTML sits beside the XML and is named prefix + XML file name + HTML
                ' extension, so "a.xml" becomes prefix "a.xml" followed by the HTML extension.
                ficheroTemporalXml = _config_PrefijoFicheroTransf & Path.GetFileName(Ruta)
                ficheroHtml = Path.Combine(dirTrabajo, (ficheroTemporalXml & _Config_ExtensionHTML))

                If File.Exists(Ruta) Then
                    UltimoFicheroSeleccionado = Ruta
                    ' The transform runs only when that HTML does not exist yet, so a second
                    ' selection reuses the earlier output even if the XML has since changed.
                    If Not File.Exists(ficheroHtml) Then
                        Xml = New ClsTranformarXml()
                        Xml.TransformarXml(Ruta, ficheroHtml)
                        Xml = Nothing
                    End If
                End If

                ' Parametros Visor Web
                ContGdViewer.Visible = False
                ContWbViewer.Visible = True
                BtnAbrirXml.Visible = True
                WebBrowser1.Navigate(ficheroHtml)

                ' For a missing XML the browser first navigates to the HTML path, then at once to
                ' the not-found page.
                If Not File.Exists(Ruta) Then
                    WebBrowser1.Navigate(_Fichero404)
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            ' The error is shown to the user as well as logged, unlike most handlers in this form.
            MsgBox("Ha ocurrido un error: " & ex.Message, MsgBoxStyle.Information)
            ClsLog.Notificacion(ex.TargetSite.Name, ex.Source, ex.Message)
        End Try
    End Sub
End Class
