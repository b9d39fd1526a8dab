Imports System.Configuration
Imports System.Data.SqlClient

Namespace Global.AccesoDatos

    ''' <summary>
    ''' Conexión de la aplicación con SQL Server LocalDB. La cadena de conexión es la entrada
    ''' "LocalDB" de connectionStrings en el App.config del programa.
    ''' </summary>
    Public Class LocalDB
        Implements IDisposable

        Private Const NombreConexion As String = "LocalDB"
        Private _Conexion As SqlConnection

        ''' <summary>
        ''' The message of the last error, or Nothing.
        ''' </summary>
        Public Property UltimoError As String

        ''' <summary>
        ''' Opens the connection when needed. Nothing when it cannot be opened; the reason is kept.
        ''' </summary>
        Public Function Conectar() As SqlConnection
            Try
                If _Conexion Is Nothing Then
                    _Conexion = New SqlConnection(ConfigurationManager.ConnectionStrings(NombreConexion).ConnectionString)
                End If
                If _Conexion.State <> ConnectionState.Open Then _Conexion.Open()
                Return _Conexion
            Catch ex As Exception
                UltimoError = ex.Message
                Return Nothing
            End Try
        End Function

        Public Sub Desconectar()
            If _Conexion IsNot Nothing Then _Conexion.Close()
        End Sub

        ''' <summary>
        ''' Runs a statement and returns the rows it affected. An error is kept and reaches the caller.
        ''' </summary>
        Public Function EjecutaConsulta(ByVal Sql As String) As Integer
            Return Ejecutar(Sql, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        ''' <summary>
        ''' Runs a query and returns its open reader; the caller closes it.
        ''' </summary>
        Public Function EjecutaConsultaReader(ByVal Sql As String) As SqlDataReader
            Return Ejecutar(Sql, Function(cmd) cmd.ExecuteReader())
        End Function

        Private Function Ejecutar(Of T)(ByVal Sql As String, ByVal Accion As Func(Of SqlCommand, T)) As T
            Try
                Using cmd As New SqlCommand(Sql, Conectar())
                    Return Accion(cmd)
                End Using
            Catch ex As Exception
                UltimoError = ex.Message
                Throw
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _Conexion IsNot Nothing Then _Conexion.Dispose()
            _Conexion = Nothing
        End Sub

    End Class

End Namespace
