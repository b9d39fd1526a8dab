' Declares the explorer form's state: its designer-managed controls, helper objects for data
' access, logging, Excel export and translation, and constants for messages, file extensions,
' dialog filters, name formats and the SQL queries that feed the lists and the export. A single
' SqlConnection field holds the active database connection.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ConsultaFicherosConservacionClases
Imports AccesoDatos
Imports System.Xml
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmExplorador
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents, so handlers elsewhere in the class can attach to
    ''' them through Handles clauses rather than AddHandler.
    ''' </summary>
    Friend WithEvents LvFicherosAbiertos As ListView
    Friend WithEvents Panel7 As Panel
    Friend WithEvents BtnQuitarSeleccion As Button
    Friend WithEvents BtnDesSelTodosQuitar As Button
    Friend WithEvents BtnSelTodosQuitar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents GdViewer As GdPicture9.GdViewer

    ''' <summary>
    ''' The field shares its name with the imported AccesoDatos namespace, so inside this class the
    ''' bare name resolves to this field first.
    ''' </summary>
    Private AccesoDatos As LocalDB
    Private ClsProceso As ClsProceso
    Private ClsDirectorios As ClsDirectorios
    Private ClsLog As ClsNotificaciones
    Private _translator As ClsLg

    ''' <summary>
    ''' Two separate notifier instances, apart from ClsLog, so successful and failed files can be
    ''' recorded independently.
    ''' </summary>
    Private LogFicherosOk As ClsNotificaciones
    Private LogFicherosErrores As ClsNotificaciones
    Private Dialogo As SaveFileDialog
    Private Excel As ClsExcel
    Private SizeForm As Size
    Private _Cancelar As Boolean
    Private _Detalles As String

    ''' <summary>
    ''' A Const declared without an As clause, like this one, takes its type from its initializer,
    ''' so it is a String.
    ''' </summary>
    Private Const _Msg_FicherosConservacion = "No existen ficheros de Conservación para visualizar"
    Private Const _Msg_MantenimientoDirTemporal As String = "Es necesario realizar mantenimiento del Directorio de Trabajo, Se borrarán directorios y ficheros de la Ruta Temporal:"
    Private Const _Config_BaseImp As String = "Base"
    Private Const _Config_CuotaImp As String = "CuotaRec"
    Private Const _Config_TxtIva2 As String = "CuotaIva"
    Private Const _Config_LibroNombre As String = ("LibroRegistro.xml")
    Private Const _Config_FicheroNoEncontrado As String = "404.html"
    Private Const _Config_UrlObtaLixConservacion As String = "https://www.obtalix.com/conservacion/"
    Private Const _Config_LicenciaGdViewer As String = "YOUR_GDPICTURE_LICENSE_KEY"
    ''' <summary>
    ''' Paired width and height constants, 1024 by 768.
    ''' </summary>
    Private Const _Config_SizeWidth As Integer = 1024
    Private Const _Config_SizeHeight As Integer = 768
    Private Const _Config_ExtensionXML As String = ".xml"
    Private Const _Config_ExtensionPDF As String = ".pdf"
    Private Const _Config_ExtensionLOG As String = ".log"
    Private Const _Config_ExtensionHTML As String = ".html"
    Private Const _Config_AppNombre = "EdasConsulta" ' Nombre con el que trabaja la aplicación en el registro de SO
    Private Const _Config_AppTitulo As String = "Consulta Ficheros Conservacion"
    ''' <summary>
    ''' Each filter follows the FileDialog.Filter format "description|pattern", so each constant
    ''' supplies exactly one file type entry.
    ''' </summary>
    Private Const _Config_FiltroVentanaDialogoZip = "Fichero de Conservación .Zip (*.zip)|*.zip"
    Private Const _Config_FiltroVentanaDialogoXlsx = "Fichero de Conservación .xlsx (*.xlsx)|*.xlsx"
    ''' <summary>
    ''' This pattern yields 16 characters, from the four-digit year down to hundredths of a second.
    ''' The download pattern below stops at the hour and yields 10 characters, so two names built
    ''' from it within the same hour come out identical.
    ''' </summary>
    Private Const _Config_FormatoFicheroSalida As String = "yyyyMMddHHmmssff"
    Private Const _Config_FormatoFicheroDescarga As String = "yyyyMMddHH"
    Private Const _config_NombreVisor As String = "MiniVisor.xslt"
    Private Const _config_PrefijoFicheroTransf As String = "visor_"
    Private Const _objeto_LvFacturas As String = "LvFacturas"
    Private Const _objeto_LvAdjuntos As String = "LvAdjuntos"
    Private Const _NombreSqlLocalDB As String = ("MSSQLLocalDB")
    Private Const _Config_InstaladorSqlLocalDB As String = "SqlLocalDB.msi"
    ''' <summary>
    ''' Only this lookup query has an ORDER BY. The other DISTINCT queries return unique values in
    ''' whatever order SQL Server chooses.
    ''' </summary>
    Private Const _Consulta_Proveedores As String = "SELECT DISTINCT Entidad FROM Facturas ORDER BY Entidad"
    Private Const _Consulta_Impuestos As String = "SELECT DISTINCT Impuesto FROM Impuestos"
    Private Const _Consulta_ClaseIRPF As String = "SELECT DISTINCT ClaseIRPF FROM Facturas"
    Private Const _Consulta_TipoIrpf As String = "SELECT DISTINCT TipoIrpf FROM Facturas"
    Private Const _Consulta_Tipo As String = "SELECT DISTINCT Tipo FROM Impuestos"
    Private Const _Consulta_Recargo As String = "Select DISTINCT Recargo FROM Impuestos"
    Private Const _Consulta_Monedas As String = "Select DISTINCT Moneda FROM Monedas"
    Private Const _consulta_Adjuntos As String = "SELECT NumArchivo, Nombre, Ruta, IdProceso FROM Adjuntos"
    ''' <summary>
    ''' The inner join on NumArchivo drops invoices that have no Impuestos row. An invoice with
    ''' several tax rows appears once per row. The string ends in a space, so a WHERE or ORDER BY
    ''' clause can be appended directly.
    ''' </summary>
    Private Const _consulta_ExportarExcel As String = "Select  f.NumeroFactura, 
                                            f.NumArchivo, 
                                            f.Entidad, 
                                            f.cif,      
                                            f.tipo, 
                                            f.FechaEmision, 
                                            f.Concepto, 
                                            i.base As BaseImponible, 
                                            i.tipo as TipoIva,
                                            i.CuotaIva As CuotaIva, 
                                            i.TipoRec as TipoREq,
                                            i.CuotaRec As CuotaReq,
                                            f.ClaseIrpf As ClaseIRPF, 
                                            f.TipoIrpf as TipoIRPF, 
                                            f.CuotaIrpf AS CuotaIrpf, 
                                            F.ImporteTotal As Total 
                                            From Facturas f inner Join Impuestos I On f.NumArchivo=i.NumArchivo "

    ''' <summary>
    ''' The query already has a WHERE clause, so any appended filter must begin with AND. CONVERT to
    ''' VARCHAR without a style number renders the dates in SQL Server's default text format.
    ''' DISTINCT applies across all listed columns together.
    ''' </summary>
    Private Const _consulta_Facturas As String = "Select DISTINCT NumArchivo, NumeroFactura, CONVERT (VARCHAR, FechaEmision) As FechaEmision, CONVERT (VARCHAR, FechaRecepcion) As FechaRecepcion, ImporteTotal, Fichero, Entidad, Concepto, Tipo, IdFactura,RutaProceso, Emisor As EmisorDato, Cif FROM Facturas WHERE NumArchivo > 0"
    Private SqlConexionActiva As SqlConnection
End Class
