' Collects notification lines in memory and later returns them as a list copy or a single text, or
' appends them to a log file. Each line is shaped when it is added, according to FormatoSalida, so
' the format must be set before calling Notificacion; Reset empties the collection.
Imports System.Text

Public Class ClsNotificaciones

#Region "Enum"

    Public Enum TipoSalida As Integer
        Normal = 0
        Edas = 1
    End Enum

#End Region

#Region "Variables"

    Dim MyListado As New List(Of String)
    ''' <summary>
    ''' The flag is kept as text and parsed back by CBool in the getter, so it starts as the text of
    ''' False.
    ''' </summary>
    Private _MostrarErrores As String = CStr(False)
    Private _FormatoSalida As TipoSalida = TipoSalida.Normal
    Public Mensaje As New StringBuilder

#End Region

#Region "Propiedades"

    Public Property FormatoSalida() As TipoSalida
        Get
            Return _FormatoSalida
        End Get
        Set(ByVal value As TipoSalida)
            _FormatoSalida = value
        End Set
    End Property


    Public Property MostrarErrores() As Boolean
        Get
            Return CBool(_MostrarErrores)
        End Get
        Set(ByVal value As Boolean)
            _MostrarErrores = value.ToString
        End Set
    End Property


#End Region


#Region "Inicialización"

    Public Sub Reset()
        Call MyListado.Clear()
    End Sub


#End Region

#Region "Funciones publicas"

    Public Sub Notificacion(ParamArray parametros() As String)
        Dim NuevaNotificacion As String = String.Empty
        Dim Linea As String = String.Empty

        ' Each part gets a trailing space and the whole line a leading one, so Notificacion("a",
        ' "b") stores " a b ".
        For Each Textosvariant As String In parametros
            Linea += Textosvariant & Space(1)
        Next

        NuevaNotificacion += Space(1) & Linea


        If _FormatoSalida = TipoSalida.Normal Then
            MyListado.Add(NuevaNotificacion)
        End If

        'yyyyMMddHHmmss";INF;<Mensaje>;<Filtro>;<Información opcional>
        If _FormatoSalida = TipoSalida.Edas Then
            ' In Edas format the fields are the timestamp, an empty field, INF, two empty fields
            ' and then the text; a FormatoSalida other than the two defined values adds nothing.
            MyListado.Add(Format(Now, "yyyyMMddHHmmss") & ";" & ";INF;" & ";" & ";" & NuevaNotificacion)
        End If

    End Sub

#End Region

#Region "Funciones privadas"

    Public ReadOnly Property Cuenta() As Long
        Get
            Return MyListado.Count
        End Get
    End Property

    Public ReadOnly Property Listado() As List(Of String)
        Get
            ' ToList returns a new list, so callers cannot change the stored lines through it.
            Return MyListado.ToList
        End Get
    End Property

    Public ReadOnly Property Texto() As String
        Get
            Dim strMensaje As String = vbCrLf
            For Each linea As String In MyListado.ToList
                strMensaje += linea & vbCrLf
            Next
            Return strMensaje
        End Get
    End Property

    ''' <summary>
    ''' Appends every collected line to the file, creating its folder when the path has one; the
    ''' lines stay in memory, so a second call writes them again unless Reset runs in between.
    ''' </summary>
    Public Sub GuardarLog(Ruta As String)

        Dim DirectorioUnidades As String
        DirectorioUnidades = System.IO.Path.GetDirectoryName(Ruta)

        If Len(DirectorioUnidades) > 0 AndAlso Not System.IO.Directory.Exists(DirectorioUnidades) Then
            System.IO.Directory.CreateDirectory(DirectorioUnidades)
        End If

        Dim sw As New System.IO.StreamWriter(Ruta, True)
        For Each Linea As String In Listado
            ' LTrim drops the leading space that Notificacion adds to each line.
            sw.WriteLine(LTrim(Linea))
        Next
        sw.Close()
        sw.Dispose()
        sw = Nothing
        DirectorioUnidades = Nothing


    End Sub

#End Region


End Class
