' Part of the explorer form that connects its buttons and the GdPicture viewer to the form's
' actions. List and viewer toolbar clicks are dispatched by the clicked button's Name. Viewer page
' changes refresh the navigation buttons, and a mouse-up finishes a pending rectangle zoom
' according to _intZoom. The last used path is kept in a per-user registry value. The form also
' declares nested enums for viewer actions, list, file and interface states, and a comparer that
' orders ListView rows by date, number or text.
Imports ConsultaFicherosConservacionClases
Imports GdPicture9
Partial Public Class FrmExplorador
    Inherits System.Windows.Forms.Form

#Region "Constantes y Enumerados"
    ''' <summary>
    ''' Full registry path including the HKEY_CURRENT_USER hive, as My.Computer.Registry.SetValue
    ''' and GetValue expect, so the value is stored per Windows user.
    ''' </summary>
    Private Const _ClaveUltimaUsada As String = "HKEY_CURRENT_USER\Software\DorvalixConsulta\Configuraciones"
    Private Const _ClaveDatoUltimaUsada As String = "UltimaUrlUsada"

#End Region

    Private Sub GdViewer_PageChanged() Handles GdViewer.PageChanged
        ' Runs after every page change in the viewer, so the first, previous, next and last
        ' buttons are re-evaluated against the new current page and the total page count.
        Call BotonesPDF(BtnPrimera, BtnAnterior, BtnSiguiente, BtnUlt, GdViewer.CurrentPage, GdViewer.PageCount)
    End Sub

    Private Function SetUltimaRutaUsada(ByVal valor As String) As String
        My.Computer.Registry.SetValue(_ClaveUltimaUsada, _ClaveDatoUltimaUsada, valor)
    End Function

    Private Function GetUltimaRutaUsada() As String
        ' When the named value is absent, the default given here is returned instead.
        Return My.Computer.Registry.GetValue(_ClaveUltimaUsada, _ClaveDatoUltimaUsada, "")
    End Function

#Region "Seleccionar o deseleccionar"
    Private Sub BtnSelAdj_Click(sender As Object, e As EventArgs) Handles BtnSelAdj.Click
        SeleccionarTodosAdjuntos()
    End Sub

    Private Sub BtnNotSelAdj_Click(sender As Object, e As EventArgs) Handles BtnNotSelAdj.Click
        DeseleccionarTodosAdjuntos()
    End Sub
#End Region

#Region " Añadir o quitar de Seleccionados"

    Private Sub BtnSelTodosQuitar_Click(sender As Object, e As EventArgs) Handles BtnSelTodosQuitar.Click
        SeleccionarTodosQuitar()
    End Sub

    Private Sub BtnDesSelTodosQuitar_Click(sender As Object, e As EventArgs) Handles BtnDesSelTodosQuitar.Click
        DeseleccionarTodosQuitar()
    End Sub
    Private Sub BtnQuitarSeleccion_Click(sender As Object, e As EventArgs) Handles BtnQuitarSeleccion.Click
        QuitarSeleccion()
        Mensaje(String.Empty, String.Empty, String.Empty)
    End Sub
#End Region
#Region "Acciones del listado y del visor"
    ''' <summary>
    ''' The list buttons, dispatched by the control's Name as in AccionesInterfaz.
    ''' </summary>
    Private Sub AccionesListado(sender As Object, e As EventArgs) _
        Handles BtnSel.Click, BtnNotSel.Click, BtnGrabar.Click, BtnEnviar.Click, BtnExportar.Click, BtnFirma.Click, BtnImprimir.Click, BtnAbrirPdf.Click, BtnAbrirXml.Click
        ' Matching is by exact control Name with no Case Else, so renaming a button in the
        ' designer makes its click do nothing. DirectCast requires every sender to be a Button.
        Select Case DirectCast(sender, Button).Name
            Case "BtnSel" : SeleccionarTodos()
            Case "BtnNotSel" : DeseleccionarTodos()
            Case "BtnGrabar" : GrabarFacturasAdjuntos()
            Case "BtnEnviar" : EnviarAdjuntos()
            Case "BtnExportar" : Exportar()
            Case "BtnFirma" : ValidarFirmasXml()
            Case "BtnImprimir" : Imprimir()
            ' Both open buttons run the same call on the last selected file.
            Case "BtnAbrirPdf", "BtnAbrirXml" : Abrir(UltimoFicheroSeleccionado)
        End Select
    End Sub

    ''' <summary>
    ''' The viewer toolbar: each button runs the GdViewerAccion of the same name.
    ''' </summary>
    Private Sub AccionesVisor(sender As Object, e As EventArgs) _
        Handles BtnPrimera.Click, BtnAnterior.Click, BtnSiguiente.Click, BtnUlt.Click, BtnMax.Click, BtnMenos.Click, BtnTotal.Click,
                BtnAlto.Click, BtnAncho.Click, BtnGirar.Click, BtnRotarDer.Click, BtnRotarIzq.Click, BtnMano.Click, BtnArea.Click, BtnPuntero.Click
        ' Names do not always match enum members: BtnUlt maps to Ultima, BtnRotarDer to
        ' RotarDerecha and BtnRotarIzq to RotarIzquierda.
        Select Case DirectCast(sender, Button).Name
            Case "BtnPrimera" : GdViewerAccion(FuncionesGdViewer.Primera)
            Case "BtnAnterior" : GdViewerAccion(FuncionesGdViewer.Anterior)
            Case "BtnSiguiente" : GdViewerAccion(FuncionesGdViewer.Siguiente)
            Case "BtnUlt" : GdViewerAccion(FuncionesGdViewer.Ultima)
            Case "BtnMax" : GdViewerAccion(FuncionesGdViewer.Max)
            Case "BtnMenos" : GdViewerAccion(FuncionesGdViewer.Menos)
            Case "BtnTotal" : GdViewerAccion(FuncionesGdViewer.Total)
            Case "BtnAlto" : GdViewerAccion(FuncionesGdViewer.Alto)
            Case "BtnAncho" : GdViewerAccion(FuncionesGdViewer.Ancho)
            Case "BtnGirar" : GdViewerAccion(FuncionesGdViewer.Girar)
            Case "BtnRotarDer" : GdViewerAccion(FuncionesGdViewer.RotarDerecha)
            Case "BtnRotarIzq" : GdViewerAccion(FuncionesGdViewer.RotarIzquierda)
            Case "BtnMano" : GdViewerAccion(FuncionesGdViewer.Mano)
            Case "BtnArea" : GdViewerAccion(FuncionesGdViewer.Area)
            Case "BtnPuntero" : GdViewerAccion(FuncionesGdViewer.Puntero)
        End Select
    End Sub

    ''' <summary>
    ''' Shows or hides the preview panel.
    ''' </summary>
    Private Sub BtnExtender_Click(sender As Object, e As EventArgs) Handles BtnExtender.Click
        SplitContainer1.Panel2Collapsed = Not SplitContainer1.Panel2Collapsed
        ' The caption names the next action: while the panel is collapsed it reads the Extender
        ' text, and once it is expanded it reads Contraer.
        BtnExtender.Text = _translator.Traduce(If(SplitContainer1.Panel2Collapsed, ClsLg.V._texto_Extender, ClsLg.V._texto_Contraer))
    End Sub

    Private Sub Idioma_Click(sender As Object, e As EventArgs) Handles LgES.Click, LgEN.Click
        ' Any sender other than LgEN selects Spanish. The language is set first so that
        ' CargarEtiquetas reloads every label in the new language.
        _translator.SetIdioma = If(sender Is LgEN, ClsLg.Idioma.Ingles, ClsLg.Idioma.Español)
        CargarEtiquetas()
    End Sub
#End Region

#Region "Funciones del Visor GdViewer"
    Private Sub GdViewer_Load(sender As Object, e As EventArgs) Handles GdViewer.Load

    End Sub

    Private Sub tabOpciones_Paint(sender As Object, e As PaintEventArgs) Handles tabOpciones.Paint

    End Sub

    Private Sub GdViewer_MouseMove(sender As Object, e As MouseEventArgs) Handles GdViewer.MouseMove

    End Sub

    Private Sub GdViewer_MouseUp(sender As Object, e As MouseEventArgs) Handles GdViewer.MouseUp

        ' A value of 1 marks a pending rectangle zoom. Mouse-up zooms to the dragged rectangle,
        ' puts the viewer back in area-selection mode and clears the flag, so the next mouse-up
        ' does not zoom again. Any other value leaves the viewer as it is.
        Select Case _intZoom
            Case 0
                _intZoom = 0

            Case 1L
                Me.GdViewer.ZoomRect()
                Me.GdViewer.MouseMode() = GdPicture9.ViewerMouseMode.MouseModeAreaSelection
                _intZoom = 0
        End Select

    End Sub
#End Region

#Region "Enumerados y funciones"

#Region "FuncionesGdViewer"
    ''' <summary>
    ''' The members take the values 0 upward in declaration order, so inserting a member renumbers
    ''' every member after it.
    ''' </summary>
    Enum FuncionesGdViewer
        ZoomIn
        ZoomOut
        Puntero
        Grabar
        Imprimir
        Enviar
        Primera
        Anterior
        Siguiente
        Ultima
        Total
        SetZoomFitViewer
        SetZoomFitControl
        Alto
        Ancho
        Girar
        RotarDerecha
        RotarIzquierda
        Mano
        Area
        Menos
        Max
    End Enum
#End Region

#Region "Ordenar"
    ''' <summary>
    ''' Orders ListView rows by the text of one subitem column. It tries the column as a date, then
    ''' as a number, then as plain text. The column index must exist in both rows being compared.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Private Col As Integer
        ''' <summary>
        ''' Only Descending reverses the order; any other value sorts ascending.
        ''' </summary>
        Private Order As System.Data.SqlClient.SortOrder

        Public Sub New()
            Col = 0
            Order = System.Data.SqlClient.SortOrder.Ascending
        End Sub

        Public Sub New(ByVal column As Integer, order As System.Data.SqlClient.SortOrder)
            Col = column
            Me.Order = order
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            Try
                ' If either text is not a date in the current culture, Parse throws and the Catch
                ' block chooses another comparison. For example, "10" and "9" fail as dates and
                ' then compare as numbers, so 9 sorts before 10, where a text comparison would put
                ' "10" first.
                Dim firstDateTime As DateTime = DateTime.Parse(CType(x, ListViewItem).SubItems(Col).Text)
                Dim secondDateTime As DateTime = DateTime.Parse(CType(y, ListViewItem).SubItems(Col).Text)
                returnVal = DateTime.Compare(firstDateTime, secondDateTime)
                Exit Try
            Catch
                ' Both texts must be numeric. A mixed pair such as "10" and "abc" falls through to
                ' the text comparison.
                If IsNumeric(CType(x, ListViewItem).SubItems(Col).Text) And IsNumeric(CType(y, ListViewItem).SubItems(Col).Text) Then
                    ' Val yields a Double, so "2.5" and "10" compare as 2.5 against 10.
                    returnVal = Val(CType(x, ListViewItem).SubItems(Col).Text).CompareTo(Val(CType(y, ListViewItem).SubItems(Col).Text))
                Else
                    ' String.Compare with no options is case-sensitive and culture-sensitive.
                    returnVal = [String].Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
                End If
            End Try

            If Order = System.Data.SqlClient.SortOrder.Descending Then
                ' Negating the result flips the sign for every branch above, so a date, number or
                ' text comparison is reversed alike.
                returnVal *= -1
            End If


            Return returnVal
        End Function
    End Class
#End Region

#Region "TiposListView"
    Enum TipoListView
        Factura
        Fichero
        Adjuntos
    End Enum
#End Region
#Region "TiposFichero"
    Enum TipoFichero
        ''' <summary>
        ''' The explicit values 0, 1 and 2 stay fixed even if the members are reordered.
        ''' </summary>
        pdf = 0
        xml = 1
        html = 2
    End Enum
#End Region
#Region "EstadosInterfaz"
    Enum EstadosInterfaz
        SinRegistrar
        Registrado
        BusquedaOn
        BusquedaOff
        Activo
        Inicializar
    End Enum

#End Region
#End Region

End Class
