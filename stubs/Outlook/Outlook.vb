' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that is not rebuilt here.
' It holds only the members that ClsMailOutlook calls. CreateObject("Outlook.Application") finds
' Application by its ProgId; the mail draft, on Display, writes its recipients, subject, body and
' attachment paths to standard output instead of opening a window. Nothing is ever sent.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Outlook

    <ProgId("Outlook.Application")>
    Public Class Application
        Public Function CreateItem(ByVal ItemType As Object) As Object
            Return New MailItem()
        End Function
    End Class

    Public Interface _MailItem
        Property [To] As String
        Property Subject As String
        Property Body As String
        ReadOnly Property Attachments As Attachments
        Sub Display(Optional ByVal Modal As Object = Nothing)
    End Interface

    Public Class MailItem
        Implements _MailItem

        Private ReadOnly _Adjuntos As New Attachments()

        Public Property [To] As String Implements _MailItem.To
        Public Property Subject As String Implements _MailItem.Subject
        Public Property Body As String Implements _MailItem.Body

        Public ReadOnly Property Attachments As Attachments Implements _MailItem.Attachments
            Get
                Return _Adjuntos
            End Get
        End Property

        Public Sub Display(Optional ByVal Modal As Object = Nothing) Implements _MailItem.Display
            Console.WriteLine("Outlook draft")
            Console.WriteLine("To: " & [To])
            Console.WriteLine("Subject: " & Subject)
            Console.WriteLine("Body: " & Body)
            For Each adjunto As Attachment In _Adjuntos.Items
                Console.WriteLine("Attachment: " & adjunto.PathName)
            Next
            Console.Out.Flush()
        End Sub
    End Class

    Public Class Attachments
        Friend ReadOnly Items As New List(Of Attachment)

        Public Function Add(ByVal Source As Object, Optional ByVal Type As Object = Nothing,
                            Optional ByVal Position As Object = Nothing, Optional ByVal DisplayName As Object = Nothing) As Attachment
            If Not System.IO.File.Exists(CStr(Source)) Then
                Throw New System.IO.FileNotFoundException("Cannot add the attachment", CStr(Source))
            End If
            Dim adjunto As New Attachment(CStr(Source))
            Items.Add(adjunto)
            Return adjunto
        End Function
    End Class

    Public Class Attachment
        Public ReadOnly Property PathName As String

        Friend Sub New(ByVal ruta As String)
            PathName = ruta
        End Sub
    End Class

End Namespace
