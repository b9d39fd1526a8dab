' Stand-in for the GdPicture 9 document viewer (GdPicture9.GdViewer, LicenseManager and the enums
' the designer sets). The renderer is not rebuilt here: this is a plain control with only the
' members the program calls or sets. Its licence stays in force: no key is accepted, so the viewer
' stays unlicensed, displays no document, prints nothing, and says so on its surface.
Imports System.Drawing
Imports System.Windows.Forms

Namespace GdPicture9

    Public Enum GdPictureStatus
        OK = 0
        FileNotFound = 1
        NotLicensed = 2
    End Enum

    Public Enum DisplayQuality
        DisplayQualityBicubicHQ = 4
    End Enum

    Public Enum ViewerDocumentAlignment
        DocumentAlignmentMiddleCenter = 2
    End Enum

    Public Enum ViewerDocumentPosition
        DocumentPositionMiddleCenter = 2
    End Enum

    Public Enum MouseButton
        MouseButtonLeft = 1
    End Enum

    Public Enum ViewerMouseMode
        MouseModeDefault = 0
        MouseModeAreaSelection = 1
        MouseModePan = 2
    End Enum

    Public Enum ViewerMouseWheelMode
        MouseWheelModeVerticalScroll = 1
    End Enum

    Public Enum ViewerZoomMode
        ZoomModeFitToViewer = 1
    End Enum

    ''' <summary>
    ''' Registers licence keys. No key is valid for the stand-in, so nothing is ever registered.
    ''' </summary>
    Public Class LicenseManager
        Public Function RegisterKEY(ByVal Key As String) As Boolean
            Return False
        End Function
    End Class

    Public Class GdViewer
        Inherits UserControl

        Public Const AvisoLicencia As String = "GdPicture 9 viewer: no valid licence, no document is displayed"

        Public Event PageChanged()

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property AllowDropFile As Boolean
        Public Property AnimateGIF As Boolean
        Public Property ContinuousViewMode As Boolean
        Public Property DisplayQuality As DisplayQuality
        Public Property DisplayQualityAuto As Boolean
        Public Property DocumentAlignment As ViewerDocumentAlignment
        Public Property DocumentPosition As ViewerDocumentPosition
        Public Property EnabledProgressBar As Boolean
        Public Property EnableMenu As Boolean
        Public Property EnableMouseWheel As Boolean
        Public Property ForceScrollBars As Boolean
        Public Property ForceTemporaryModeForImage As Boolean
        Public Property ForceTemporaryModeForPDF As Boolean
        Public Property Gamma As Single
        Public Property HQAnnotationRendering As Boolean
        Public Property IgnoreDocumentResolution As Boolean
        Public Property KeepDocumentPosition As Boolean
        Public Property LockViewer As Boolean
        Public Property MagnifierHeight As Integer
        Public Property MagnifierWidth As Integer
        Public Property MagnifierZoomX As Single
        Public Property MagnifierZoomY As Single
        Public Property MouseButtonForMouseMode As MouseButton
        Public Property MouseMode As ViewerMouseMode
        Public Property MouseWheelMode As ViewerMouseWheelMode
        Public Property OptimizeDrawingSpeed As Boolean
        Public Property PdfDisplayFormField As Boolean
        Public Property PdfEnableLinks As Boolean
        Public Property PDFShowDialogForPassword As Boolean
        Public Property RectBorderColor As Color
        Public Property RectBorderSize As Integer
        Public Property RectIsEditable As Boolean
        Public Property RegionsAreEditable As Boolean
        Public Property ScrollBars As Boolean
        Public Property ScrollLargeChange As Short
        Public Property ScrollSmallChange As Short
        Public Property SilentMode As Boolean
        Public Property Zoom As Double
        Public Property ZoomCenterAtMousePosition As Boolean
        Public Property ZoomMode As ViewerZoomMode
        Public Property ZoomStep As Integer

        ''' <summary>
        ''' Always 0: an unlicensed viewer holds no document.
        ''' </summary>
        Public ReadOnly Property PageCount As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property CurrentPage As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Takes no key: the stand-in has none that is valid.
        ''' </summary>
        Public Sub SetLicenseNumber(ByVal Key As String)
        End Sub

        Public Function DisplayFromFile(ByVal FilePath As String) As GdPictureStatus
            If Not IO.File.Exists(FilePath) Then Return GdPictureStatus.FileNotFound
            Return GdPictureStatus.NotLicensed
        End Function

        ''' <summary>
        ''' Prints the displayed document; with no licence there is none, so nothing is printed.
        ''' </summary>
        Public Function Print() As GdPictureStatus
            Return GdPictureStatus.NotLicensed
        End Function

        Public Sub DisplayFirstPage()
        End Sub

        Public Sub DisplayPreviousPage()
        End Sub

        Public Sub DisplayNextPage()
        End Sub

        Public Sub DisplayLastPage()
        End Sub

        Public Sub ZoomIN()
            Zoom *= 1 + ZoomStep / 100
        End Sub

        Public Sub ZoomOUT()
            Zoom /= 1 + ZoomStep / 100
        End Sub

        Public Sub ZoomRect()
        End Sub

        Public Sub SetZoomFitViewer()
        End Sub

        Public Sub SetZoomHeightViewer()
        End Sub

        Public Sub SetZoomWidthViewer()
        End Sub

        Public Sub Rotate(ByVal Rotation As RotateFlipType)
        End Sub

        Public Sub Redraw()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, AvisoLicencia, Font, ClientRectangle, ForeColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub

    End Class

End Namespace
