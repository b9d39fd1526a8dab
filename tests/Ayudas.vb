' Helpers that drive FrmExplorador as a user does: its controls and private members through
' reflection, and the modal dialogs it opens (Mono's file, folder and message boxes, and the
' program's own result window) answered from a timer while the dialog waits.
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ayudas

    Private Const Todos As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public ReadOnly Property Datos As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    ''' <summary>Texts of the message boxes and result windows shown since the last Abrir.</summary>
    Public ReadOnly Vistos As New List(Of String)

    Private ReadOnly Respuestas As New Queue(Of Func(Of Form, Boolean))
    Private Reloj As Timer

    Function Miembro(objeto As Object, nombre As String) As Object
        Dim p As PropertyInfo = objeto.GetType().GetProperty(nombre, Todos)
        If p IsNot Nothing Then Return p.GetValue(objeto)
        Return objeto.GetType().GetField(nombre, Todos).GetValue(objeto)
    End Function

    Function Llamar(objeto As Object, nombre As String, ParamArray args() As Object) As Object
        Dim tipos As Type() = args.Select(Function(a) a.GetType()).ToArray()
        Return objeto.GetType().GetMethod(nombre, Todos, Nothing, tipos, Nothing).Invoke(objeto, args)
    End Function

    Function Ctl(Of T As Control)(formulario As Object, nombre As String) As T
        Return DirectCast(Miembro(formulario, nombre), T)
    End Function

    ''' <summary>Clicks a button as a user does: it must be visible and enabled.</summary>
    Sub Pulsar(formulario As Form, nombre As String)
        Dim boton As Button = Ctl(Of Button)(formulario, nombre)
        Assert.True(boton.CanSelect, nombre & " cannot be clicked")
        boton.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Opens the program's main window from its run folder and waits for its Load.</summary>
    Function AbrirPrograma() As FrmExplorador
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Vistos.Clear()
        Respuestas.Clear()
        Dim f As New FrmExplorador()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Opens the program and loads the given conservation files with btnAbrirFicheros.</summary>
    Function AbrirConFicheros(ParamArray ficheros() As String) As FrmExplorador
        Dim f As FrmExplorador = AbrirPrograma()
        Responder(ElegirFichero(String.Join(" ", ficheros.Select(Function(n) """" & Path.Combine(Datos, n) & """"))))
        Pulsar(f, "btnAbrirFicheros")
        Return f
    End Function

    ''' <summary>Loads the sample file, lists every invoice and checks the given ones.</summary>
    Function ConFacturas(ParamArray marcadas() As String) As FrmExplorador
        Dim f As FrmExplorador = AbrirConFicheros("Conservacion.zip")
        Pulsar(f, "btnBuscarFacturas")
        For Each item As ListViewItem In Ctl(Of ListView)(f, "LvFacturas").Items
            item.Checked = marcadas.Contains(item.Text)
            Application.DoEvents()
        Next
        Return f
    End Function

    ''' <summary>Queues the answers, in order, for the dialogs the next action opens. A dialog with
    ''' no answer left is closed (Cancel, No or OK) and its text kept in Vistos.</summary>
    Sub Responder(ParamArray respuestas() As Func(Of Form, Boolean))
        For Each r As Func(Of Form, Boolean) In respuestas
            Ayudas.Respuestas.Enqueue(r)
        Next
        If Reloj Is Nothing Then
            Reloj = New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, AddressOf Atender
            Reloj.Start()
        End If
    End Sub

    Private Sub Atender(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not (f.Modal OrElse TypeOf f Is VentanaMensajes) Then Continue For
            Try
                If Respuestas.Count > 0 AndAlso Respuestas.Peek()(f) Then
                    Respuestas.Dequeue()
                Else
                    Cerrar(f)
                End If
            Catch ex As Exception
                Vistos.Add(ex.ToString())
                Botones(f).Last().PerformClick()
            End Try
            Return
        Next
    End Sub

    Private Function Botones(f As Control) As List(Of Button)
        Return f.Controls.OfType(Of Button)().ToList()
    End Function

    Private Sub Cerrar(f As Form)
        Vistos.Add(TextoDe(f))
        If TypeOf f Is VentanaMensajes Then
            Ctl(Of Button)(f, "btnCerrar").PerformClick()
        ElseIf f.GetType().Name = "MessageBoxForm" Then
            Botones(f).Last().PerformClick()
        Else
            Botones(f).First(Function(b) b.Text = "Cancel" OrElse b Is Botones(f).Last()).PerformClick()
        End If
    End Sub

    Private Function TextoDe(f As Form) As String
        If TypeOf f Is VentanaMensajes Then Return f.Text & vbLf & Ctl(Of TextBox)(f, "TxtMensaje").Text
        If f.GetType().Name = "MessageBoxForm" Then Return CStr(Miembro(f, "msgbox_text"))
        Return f.Text
    End Function

    ''' <summary>Answers an open or save file dialog with the given name(s).</summary>
    Function ElegirFichero(nombre As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim aceptar As Button = Botones(f).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                   If aceptar Is Nothing Then Return False
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = nombre
                   aceptar.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Answers a folder dialog with the given folder.</summary>
    Function ElegirCarpeta(carpeta As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim arbol As Control = f.Controls.OfType(Of TreeView)().FirstOrDefault()
                   If arbol Is Nothing Then Return False
                   DirectCast(Miembro(arbol, "parentDialog"), FolderBrowserDialog).SelectedPath = carpeta
                   Botones(f).First(Function(b) b.Text = "OK").PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Answers a message box with the button of the given text, keeping its text.</summary>
    Function ResponderMensaje(boton As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "MessageBoxForm" Then Return False
                   Vistos.Add(TextoDe(f))
                   Botones(f).First(Function(b) b.Text = boton).PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Rows of a query on the program's own connection.</summary>
    Function Filas(sql As String) As List(Of Object())
        Dim resultado As New List(Of Object())
        Dim conexion As New AccesoDatos.LocalDB()
        Using lector = conexion.EjecutaConsultaReader(sql)
            While lector.Read()
                Dim valores(lector.FieldCount - 1) As Object
                lector.GetValues(valores)
                resultado.Add(valores)
            End While
        End Using
        conexion.Dispose()
        Return resultado
    End Function

    Function Textos(lista As ListView, Optional columna As Integer = 0) As String()
        Return lista.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(columna).Text).ToArray()
    End Function

    ''' <summary>Selects the row whose key or name is the given text, as a click does.</summary>
    Sub Elegir(lista As ListView, texto As String)
        Dim item As ListViewItem = lista.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = texto OrElse i.SubItems(1).Text = texto)
        item.Focused = True
        item.Selected = True
        Application.DoEvents()
    End Sub

End Module
