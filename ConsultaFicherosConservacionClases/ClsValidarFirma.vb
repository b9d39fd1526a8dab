' Checks the XML signatures of the files ticked in a ListView and builds a readable report.
' ValidarFirmas walks the checked rows and calls ValidarFirma for each .xml path; ValidarFirma
' reads the embedded X509 certificate, uses CheckFirma on a ValidarFirma object to decide
' acceptance, and returns a text that the caller splits on commas into report lines.
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Convert
Imports System.Windows.Forms

Public Class ClsValidarFirma

#Region "Constantes"

    Public Const _Msg_Imp_Documento As String = "Documento"
    Public Const _Config_ExtensionXML As String = ".xml"
    Public Const _Config_ExtensionPDF As String = ".pdf"
    Public Const _Config_ExtensionLOG As String = ".log"
    Public Const _Msg_ResultadoFirmados As String = "Resultado Ficheros Firmados"
    Public Const _Msg_FirmaNoExisteInvalida As String = "Firma no Existe o es inválida"
    Public Const _Msg_FirmaDigitalAceptada As String = "[Firma Digital Válida]"
    Public Const _Msg_FirmaDigitalRechazada As String = "[Firma Digital Inválida]"
#End Region

#Region "Funciones Validar Firmas"


    ''' <summary>
    ''' Column indice of each row must hold the file path and column 0 the name shown in the report;
    ''' rows that are not checked, or whose path does not end in .xml, are skipped.
    ''' </summary>
    Public Shared Function ValidarFirmas(objeto As ListView, indice As Integer, ByRef ParamMen As String) As Boolean
        Dim bolResultado As Boolean = False
        Try
            Dim i As Integer
            Dim bolFirmas As Boolean = False
            Dim RutaDocumento As String = String.Empty
            Dim Nombre As String = String.Empty
            Dim extension As String = String.Empty
            Dim mensajefirma As String = String.Empty
            Dim msg As String = String.Empty
            Dim MensajeSalida() As String = Nothing

            If objeto.Items.Count > 0 Then
                For i = 0 To objeto.Items.Count - 1
                    If objeto.Items(i).Checked Then
                        RutaDocumento = objeto.Items(i).SubItems(indice).Text
                        Nombre = objeto.Items(i).SubItems(0).Text
                        ' A path shorter than four characters makes Substring throw, which ends
                        ' the whole run with False.
                        extension = RutaDocumento.Substring(RutaDocumento.Length - 4).ToLower
                        If extension = _Config_ExtensionXML Then
                            bolFirmas = ValidarFirma(RutaDocumento, mensajefirma)
                            If Len(Trim(mensajefirma)) > 0 Then
                                ' Splitting on commas puts each part of the certificate subject,
                                ' or of an error message, on its own indented line.
                                MensajeSalida = mensajefirma.Split(CChar(","))
                                msg += vbCrLf
                                msg += Space(3) + "* Documento:" + Space(1) + Nombre

                                For Each mensaje As String In MensajeSalida
                                    msg += Space(5) + vbCrLf
                                    msg += Space(5) + mensaje
                                Next
                                msg += Space(5) + vbCrLf
                                msg += Space(5) + vbCrLf

                            Else
                                msg += vbCrLf
                                msg += Space(3) + "* Documento:" + Space(1) + Nombre
                                msg += Space(5) + vbCrLf
                                msg += Space(5) + _Msg_FirmaNoExisteInvalida
                                msg += Space(5) + vbCrLf
                                msg += Space(5) + vbCrLf

                            End If
                        End If
                    End If
                Next
            End If
            ParamMen = msg

            ' Both branches give True, so once the loop finishes the outcome is only in ParamMen;
            ' False comes only from an exception.
            If bolFirmas Then
                bolResultado = True
            Else
                bolResultado = True
            End If

        Catch ex As Exception
            bolResultado = False
        End Try
        Return bolResultado
    End Function

    Public Shared Function ValidarFirma(Documento As String, ByRef resultado As String) As Boolean
        Try
            Dim valfirma As New ValidarFirma
            Dim msg As String = String.Empty


            Dim elemento As XmlElement
            Dim xmlDom As New XmlDocument

            xmlDom.XmlResolver = Nothing
            xmlDom.Load(Documento)

            'leemos los datos
            Dim certificados As XmlNodeList = xmlDom.GetElementsByTagName("X509Certificate")
            ' A certificate found under the ds: prefix replaces an unprefixed one; if neither
            ' exists, elemento stays Nothing and reading it throws into the inner handler.
            If certificados.Count > 0 Then
                elemento = CType(certificados(0), XmlElement)
            End If
            Dim ds As XmlNodeList = xmlDom.GetElementsByTagName("ds:X509Certificate")

            If ds.Count > 0 Then
                elemento = CType(ds(0), XmlElement)
            End If

            Try
                resultado = String.Empty
                ' The element text is decoded from Base64 into the certificate bytes.
                Dim Certificado As New X509Certificate2(FromBase64String(elemento.InnerXml))
                resultado = LTrim(Trim(Certificado.Subject))

                ' On success the result is the upper-case accepted marker, a line break and the
                ' subject; on rejection it is only the rejected marker and a line break.
                If valfirma.CheckFirma(Documento) Then
                    msg = UCase(_Msg_FirmaDigitalAceptada) & vbCrLf

                    resultado = msg & Certificado.Subject
                    ValidarFirma = True
                Else
                    msg = UCase(_Msg_FirmaDigitalRechazada) & vbCrLf

                    resultado = msg & String.Empty
                    ValidarFirma = False
                End If

            Catch ex As Exception
                ' resultado is emptied here, so ValidarFirmas shows the "no existe o es inválida"
                ' text.
                resultado = String.Empty
                Return False
            End Try


        Catch ex As Exception
            ' Failures before the certificate step, such as an unreadable file, return the
            ' exception message as the result text.
            resultado = String.Empty
            resultado += ex.Message
            Return False
        End Try

    End Function


#End Region

End Class
