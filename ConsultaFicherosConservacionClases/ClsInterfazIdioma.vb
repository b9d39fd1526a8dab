''' <summary>
''' Stores "ES" or "IN" as given, and falls back to "ES" for any other value or when no argument is
''' passed.
''' </summary>
Public Class ClsInterfazIdioma

    Private _Idioma As String = Nothing
    Public Sub New(Optional ByVal Idioma As String = "ES")

        Select Case Idioma

            Case Is = "ES"

                _Idioma = "ES"
                Exit Sub
            Case Is = "IN"

                _Idioma = "IN"
                Exit Sub
            Case Else

                _Idioma = "ES"
        End Select
    End Sub


End Class
