Imports Microsoft
Imports Microsoft.Office.Interop

Public Class ClsMailOutlook

#Region "Funciones Publicas"


    ''' <summary>
    ''' Opens an Outlook mail draft with the given recipients, subject, body and attachments. The
    ''' draft is only shown to the user and never sent from here. Any exception returns False.
    ''' </summary>
    Public Function EnviarEmail(Adjuntos As List(Of String), Optional Destinos As List(Of String) = Nothing,
                                Optional Asunto As String = "", Optional mensaje As String = "", Optional Display As Boolean = False) As Boolean

        Try
            Dim objOl As Outlook.Application = CreateObject("Outlook.Application")
            If objOl Is Nothing Then
                MsgBox("No se ha podido usar Outlook", MsgBoxStyle.Information)
                Return False
            End If
            Dim objMail As Outlook.MailItem
            ' Item type 0 is the Outlook mail item.
            objMail = objOl.CreateItem(0)

            With objMail
                .Subject = Asunto
                If Destinos IsNot Nothing Then .To = String.Join(";", Destinos)
                ' Two blank lines always follow the message body.
                .Body = mensaje & vbCrLf & vbCrLf
                If Adjuntos IsNot Nothing Then
                    For Each Adjunto In Adjuntos
                        .Attachments.Add(Adjunto, Type.Missing, Type.Missing, Type.Missing)
                    Next
                End If
                CType(objMail, Outlook._MailItem).Display(Type.Missing)
            End With
            objMail = Nothing
            objOl = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region



End Class
