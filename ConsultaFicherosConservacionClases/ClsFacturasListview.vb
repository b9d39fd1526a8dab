''' <summary>
''' Clase que se va añadiendo al listview para visualizar las facturas al usuario
''' </summary>
Public Class ClsFacturasListview

End Class
