' Applies the MiniVisor.xslt stylesheet in the EdasConsulta temp folder to an XML file and writes
' the result to another file. Exceptions are not caught, so True is returned only when the whole
' transform succeeds.
Imports System.Xml
Imports System.Xml.Xsl
Imports System.IO
Imports System.Xml.XPath

Public Class ClsTranformarXml

    Private _DirectorioPrograma = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\EdasConsulta"
    Private ReadOnly _DirectorioTemp = System.IO.Path.GetTempPath & "EdasConsulta"
    Private _NombreVisor = "MiniVisor.xslt"
    Private _nombreVisor2 = "VisorHacienda.xsl"

    Public Function TransformarXml(FicheroIn As String, FicheroOut As String) As Boolean
        Dim NombreXslt As String = Path.Combine(_DirectorioTemp, _NombreVisor)


        Dim xmldoc As XmlDocument = New XmlDocument()
        ' With no resolver, external references in the input are not fetched while loading.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(FicheroIn)
        Dim navigator As XPathNavigator = xmldoc.CreateNavigator()


        Dim xslt As XslTransform = New XslTransform()
        xslt.Load(NombreXslt)


        Dim sw As StringWriter = New StringWriter()

        'Aply xslt Transformation 
        xslt.Transform(navigator, Nothing, sw)

        ' FileMode.Create overwrites any existing output file.
        Dim fs = New FileStream(FicheroOut, FileMode.Create)
        Dim sWriter = New StreamWriter(fs)

        sWriter.Write(sw.ToString())
        sWriter.Close()
        sw.Close()


        xmldoc = Nothing
        navigator = Nothing
        xslt = Nothing
        sw = Nothing
        NombreXslt = Nothing
        fs = Nothing
        sWriter = Nothing

        Return True
    End Function

End Class
