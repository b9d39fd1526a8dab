Option Explicit On
Option Strict On

Imports System.DateTime

Public Class ClsProceso

    Public Sub New()
        _IdProceso = Now.ToString(FormatoIdProceso)
    End Sub

    ''' <summary>
    ''' Twenty digits: the date, a 24-hour time and six fractional-second digits.
    ''' </summary>
    Private Const FormatoIdProceso As String = "yyyyMMddHHmmssffffff"
    Private _IdProceso As String

    Public ReadOnly Property IdProcesoActual() As String
        Get
            Return _IdProceso
        End Get
    End Property

    ''' <summary>
    ''' Replaces the current id with a fresh timestamp and returns it.
    ''' </summary>
    Public Function IdProcesoNuevo() As String
        _IdProceso = Now.ToString(FormatoIdProceso)
        Return IdProcesoActual
    End Function

End Class
