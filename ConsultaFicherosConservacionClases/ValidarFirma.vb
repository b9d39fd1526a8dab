Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>
''' Comprueba la firma XML-DSig envuelta de un documento con la clave de su propio KeyInfo.
''' </summary>
Public Class ValidarFirma

    ''' <summary>
    ''' False when the document is unsigned, altered or unreadable.
    ''' </summary>
    Public Function CheckFirma(ByVal Documento As String) As Boolean
        Try
            Dim xmlDom As New XmlDocument With {.PreserveWhitespace = True, .XmlResolver = Nothing}
            xmlDom.Load(Documento)
            Dim firmas As XmlNodeList = xmlDom.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)
            If firmas.Count = 0 Then Return False
            Dim firmado As New SignedXml(xmlDom)
            firmado.LoadXml(CType(firmas(0), XmlElement))
            Return firmado.CheckSignature()
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
