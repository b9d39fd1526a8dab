Imports GdPicture9
Public Class VentanaMensajes
    Private _Titulo, _Mensaje As String
    Public _BotonEtiqueta As String


    ''' <summary>
    ''' Hides the form instead of closing it, so the instance and its text remain. The dialog result
    ''' ends ShowDialog first, so the windows it disabled are enabled again.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Titulo and Mensaje are read only here, so setting them after the first show does not change
    ''' what is displayed.
    ''' </summary>
    Private Sub VentanaMensajes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = _Titulo
        TxtMensaje.Text = _Mensaje
    End Sub

    Private Sub TxtMensaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMensaje.KeyPress
        ' Only character code 3 gets through; every other typed character is cancelled, so the
        ' text cannot be edited.
        If Asc(e.KeyChar) <> 3 Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub VentanaMensajes_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        TxtMensaje.DeselectAll()
    End Sub

    Public WriteOnly Property Titulo As String
        Set(value As String)
            _Titulo = value
        End Set
    End Property

    Public WriteOnly Property BotonEtiqueta As String
        Set(value As String)
            _BotonEtiqueta = value
        End Set
    End Property

    Public WriteOnly Property Mensaje As String
        Set(value As String)
            _Mensaje = value
        End Set
    End Property

    Private Sub TxtMensaje_TextChanged(sender As Object, e As EventArgs) Handles TxtMensaje.TextChanged

    End Sub
End Class
