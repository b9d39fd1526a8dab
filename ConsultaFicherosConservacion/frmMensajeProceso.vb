''' <summary>
''' A progress message window whose text box is refilled from the stored message on Load, Activated,
''' GotFocus and LostFocus. A value assigned to Mensaje while the window is shown does not appear
''' until one of those events fires.
''' </summary>
Public Class FrmMensajeProceso

    Private _Mensaje As String


    Property Mensaje As String
        Get
            Return _Mensaje
        End Get
        Set(value As String)
            _Mensaje = value
        End Set
    End Property

    Private Sub FrmMensajeProceso_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TxtMensaje.Text = _Mensaje
        StartPosition = FormStartPosition.CenterParent
        ' Processes pending window messages so the message text can paint before any long-running
        ' work continues.
        System.Windows.Forms.Application.DoEvents()


    End Sub

    Private Sub FrmMensajeProceso_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' The text box is cleared when the form is disposed.
        TxtMensaje.Text = Nothing

    End Sub

    Private Sub TxtMensaje_Click(sender As Object, e As EventArgs) Handles TxtMensaje.Click

    End Sub

    Private Sub FrmMensajeProceso_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        TxtMensaje.Text = _Mensaje
    End Sub

    Private Sub FrmMensajeProceso_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        TxtMensaje.Text = _Mensaje
    End Sub

    Private Sub FrmMensajeProceso_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
        TxtMensaje.Text = _Mensaje
    End Sub

End Class
