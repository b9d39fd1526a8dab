Imports ClosedXML.Excel

''' <summary>
''' Hoja Excel (.xlsx) del informe de facturas, escrita con ClosedXML. Las celdas se indican
''' (fila, columna) y los rangos con sus direcciones A1.
''' </summary>
Public Class ClsExcel

    ''' <summary>
    ''' Horizontal turns each member into the ClosedXML value of the same meaning; General leaves
    ''' the alignment to the cell's content type.
    ''' </summary>
    Public Enum Alineacion
        Centro
        Derecha
        Izquierda
        General
    End Enum

    Public Enum TipoFormato
        Numero
        Porcentaje
    End Enum

    ''' <summary>
    ''' Both fields are set when the object is built, so each instance writes one workbook with a
    ''' single sheet named Facturas, and every method below works on that sheet.
    ''' </summary>
    Private ReadOnly _Libro As New XLWorkbook()
    Private ReadOnly _Hoja As IXLWorksheet = _Libro.Worksheets.Add("Facturas")

    ''' <summary>
    ''' Case Else covers General and also any number cast to Alineacion that matches no member.
    ''' </summary>
    Private Shared Function Horizontal(ByVal valor As Alineacion) As XLAlignmentHorizontalValues
        Select Case valor
            Case Alineacion.Centro : Return XLAlignmentHorizontalValues.Center
            Case Alineacion.Derecha : Return XLAlignmentHorizontalValues.Right
            Case Alineacion.Izquierda : Return XLAlignmentHorizontalValues.Left
            Case Else : Return XLAlignmentHorizontalValues.General
        End Select
    End Function

    Public Sub SetMerge(ByVal Desde As String, ByVal Hasta As String, ByVal Texto As String, ByVal Alinear As Alineacion)
        Dim rango As IXLRange = _Hoja.Range(Desde, Hasta)
        ' After merging, only the first cell holds the text, so it is written there; the alignment
        ' is set on the whole range. For example, Desde "A1" and Hasta "Q1" give a title across
        ' seventeen columns.
        rango.Merge()
        rango.FirstCell().Value = Texto
        rango.Style.Alignment.Horizontal = Horizontal(Alinear)
    End Sub

    Public Sub SetWidthPorDefecto(ByVal Columna As Integer, ByVal Ancho As Double)
        _Hoja.Column(Columna).Width = Ancho
    End Sub

    Public Sub SetTexto(ByVal Fila As Integer, ByVal Columna As Integer, ByVal Valor As Object,
                        Optional ByVal Negrita As Boolean = False, Optional ByVal Alinear As Alineacion = Alineacion.General)
        Dim celda As IXLCell = _Hoja.Cell(Fila, Columna)
        ' A database null is written as Nothing, so the cell stays empty.
        celda.Value = If(IsDBNull(Valor), Nothing, Valor)
        celda.Style.Font.Bold = Negrita
        celda.Style.Alignment.Horizontal = Horizontal(Alinear)
    End Sub

    Public Sub SetAlineacion(ByVal Fila As Integer, ByVal Columna As Integer, ByVal Alinear As Alineacion)
        _Hoja.Cell(Fila, Columna).Style.Alignment.Horizontal = Horizontal(Alinear)
    End Sub

    ''' <summary>
    ''' Puts in (Fila, Columna) the sum of the column's cells above it; texts are not added.
    ''' </summary>
    Public Sub FormatoExcelSuma(ByVal Columna As Integer, ByVal Fila As Integer)
        ' Fila must be at least 2, because the summed range runs from row 1 down to the row just
        ' above. For example, Columna 9 and Fila 20 give SUM(I1:I19).
        _Hoja.Cell(Fila, Columna).FormulaA1 = "SUM(" & _Hoja.Range(1, Columna, Fila - 1, Columna).RangeAddress.ToStringRelative() & ")"
    End Sub

    Public Sub SetResaltar(ByVal Columna As Integer, ByVal Fila As Integer)
        With _Hoja.Cell(Fila, Columna).Style
            .Font.Bold = True
            .Fill.BackgroundColor = XLColor.LightGray
        End With
    End Sub

    Public Sub FormatoExcelRango(ByVal ColumnaDesde As Integer, ByVal FilaDesde As Integer, ByVal ColumnaHasta As Integer,
                                 ByVal FilaHasta As Integer, ByVal Formato As TipoFormato)
        ' The quoted % is shown as a literal, so the value is not multiplied by 100: 21 shows as
        ' 21.00%. In the number format, 1234.5 shows as 1,234.50.
        _Hoja.Range(FilaDesde, ColumnaDesde, FilaHasta, ColumnaHasta).Style.NumberFormat.Format =
            If(Formato = TipoFormato.Porcentaje, "0.00""%""", "#,##0.00")
    End Sub

    Public Sub AgregarPropiedades()
        _Libro.Properties.Title = "Facturas"
        _Libro.Properties.Author = Environment.UserName
        _Libro.Properties.Created = Now
    End Sub

    Public Function Guardar(ByVal Ruta As String) As Boolean
        ' A failed save throws to the caller, so a returned value is always True.
        _Libro.SaveAs(Ruta)
        Return True
    End Function

    ''' <summary>
    ''' Hands the file to the program the system opens it with; a failure to open is not an error
    ''' of the export.
    ''' </summary>
    Public Sub Abrir(ByVal Ruta As String)
        Try
            Process.Start(Ruta)
        Catch ex As Exception
        End Try
    End Sub

End Class
