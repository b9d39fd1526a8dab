' Describes the XML invoice register for XmlSerializer: a Facturas root holds one FacturasEmisor
' and a repeated Factura element. Each FacturasFactura nests dates, Entidad, IRPF, taxes, currency
' and string lists as child classes. Every class is a set of private fields behind get/set
' properties with no logic, so the serialization attributes alone decide element names,
' attributes, wrappers and which optional numbers are written. Deserializing with an XmlSerializer
' for Facturas builds the whole tree at once. Collections missing from the XML stay Nothing,
' numbers without a Specified flag read as 0, and dates are kept as day, month and year strings.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' Serializable allows runtime serialization of instances, and DebuggerStepThrough makes the
''' debugger step over these accessors. AnonymousType:=True maps the class to the inline type of its
''' element rather than to a named schema type. The same set of attributes recurs on every class
''' below.
''' </summary>
<Serializable(), _
 GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 DebuggerStepThrough(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasEmisor
    ''' <summary>
    ''' The backing fields hold exactly what the setters receive; nothing here is validated, trimmed
    ''' or defaulted.
    ''' </summary>
    Private nombreEmisorField As String
    Private contactoEmisorField As String
    Private cifEmisorField As String
    Private correoEmisorField As String
    ''' <summary>
    ''' This nested object stays Nothing until a DireccionEmisor element is read or a caller assigns
    ''' one, so any read through DireccionEmisor needs a null check first.
    ''' </summary>
    Private direccionEmisorField As FacturasEmisorDireccionEmisor
    Private Telefono1EmisorField As String

    ''' <summary>
    ''' XmlSerializer writes properties as child elements in declaration order, so Telefono1Emisor
    ''' comes out between CifEmisor and CorreoEmisor. Moving a property changes the element order of
    ''' the output.
    ''' </summary>
    Public Property NombreEmisor() As String
        Get
            Return Me.nombreEmisorField
        End Get
        Set(ByVal Value As String)
            Me.nombreEmisorField = Value
        End Set
    End Property

    Public Property ContactoEmisor() As String
        Get
            Return Me.contactoEmisorField
        End Get
        Set(ByVal Value As String)
            Me.contactoEmisorField = Value
        End Set
    End Property

    Public Property CifEmisor() As String
        Get
            Return Me.cifEmisorField
        End Get
        Set(ByVal Value As String)
            Me.cifEmisorField = Value
        End Set
    End Property

    Public Property Telefono1Emisor() As String
        Get
            Return Me.Telefono1EmisorField
        End Get
        Set(ByVal value As String)
            Me.Telefono1EmisorField = value
        End Set
    End Property

    Public Property CorreoEmisor() As String
        Get
            Return Me.correoEmisorField
        End Get
        Set(ByVal Value As String)
            Me.correoEmisorField = Value
        End Set
    End Property

    Public Property DireccionEmisor() As FacturasEmisorDireccionEmisor
        Get
            Return Me.direccionEmisorField
        End Get
        Set(ByVal Value As FacturasEmisorDireccionEmisor)
            Me.direccionEmisorField = Value
        End Set
    End Property
End Class

''' <summary>
''' Holds the issuer address as five text elements. CodPostalEmisor is a String, so a code that
''' starts with 0 keeps that zero.
''' </summary>
<Serializable(), _
 GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 DebuggerStepThrough(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasEmisorDireccionEmisor
    ''' <summary>
    ''' None of the five parts has a Specified flag; a missing element leaves only that part
    ''' Nothing.
    ''' </summary>
    Private calleEmisorField As String
    Private poblacionEmisorField As String
    Private provinciaEmisorField As String
    Private codPostalEmisorField As String
    Private paisEmisorField As String

    Public Property CalleEmisor() As String
        Get
            Return Me.calleEmisorField
        End Get
        Set(ByVal Value As String)
            Me.calleEmisorField = Value
        End Set
    End Property

    Public Property PoblacionEmisor() As String
        Get
            Return Me.poblacionEmisorField
        End Get
        Set(ByVal Value As String)
            Me.poblacionEmisorField = Value
        End Set
    End Property

    Public Property ProvinciaEmisor() As String
        Get
            Return Me.provinciaEmisorField
        End Get
        Set(ByVal Value As String)
            Me.provinciaEmisorField = Value
        End Set
    End Property

    Public Property CodPostalEmisor() As String
        Get
            Return Me.codPostalEmisorField
        End Get
        Set(ByVal Value As String)
            Me.codPostalEmisorField = Value
        End Set
    End Property

    Public Property PaisEmisor() As String
        Get
            Return Me.paisEmisorField
        End Get
        Set(ByVal Value As String)
            Me.paisEmisorField = Value
        End Set
    End Property
End Class

''' <summary>
''' Represents one invoice element. Id and Accion are written as XML attributes of Factura, and
''' everything else is a child element: nested classes, string arrays, and four optional decimals
''' guarded by Specified flags.
''' </summary>
<Serializable(), _
 GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 DebuggerStepThrough(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFactura
    ''' <summary>
    ''' Plain string element, the same name and type as NumArchivo in ClsFactura and ClsImpuesto.
    ''' </summary>
    Private numArchivoField As String
    Private tipoField As FacturasFacturaTipo
    Private numeroField As String
    Private fechaEmisionField As FacturasFacturaFechaEmision
    Private conceptoField As String
    Private iRPFField As FacturasFacturaIRPF
    Private suplidosField As Decimal
    ''' <summary>
    ''' Each xxxFieldSpecified flag pairs with the decimal declared just above it. XmlSerializer
    ''' sets the flag to True when it reads the element, and writes the element only when the flag
    ''' is True.
    ''' </summary>
    Private suplidosFieldSpecified As Boolean
    Private portesField As Decimal
    Private portesFieldSpecified As Boolean
    Private gtoFinanField As Decimal
    Private gtoFinanFieldSpecified As Boolean
    Private fechaRecepcionField As FacturasFacturaFechaRecepcion
    Private libreNumeroField As Decimal
    Private libreNumeroFieldSpecified As Boolean
    Private libreTextoField As String
    Private libreFechaField As FacturasFacturaLibreFecha
    Private libreListaField As String
    Private comentariosField As String
    ''' <summary>
    ''' Total has no Specified flag, so it is always written, even as 0. An invoice without a Total
    ''' element reads back as 0, the same as an explicit zero.
    ''' </summary>
    Private totalField As Decimal
    Private palabrasField() As String
    Private entidadField As FacturasFacturaEntidad
    Private impuestosField() As FacturasFacturaImpuesto
    Private ficheroField() As String
    Private adjuntosField As String
    Private nombreAdjuntosField As String
    Private cuentasField As FacturasFacturaCuentas
    Private monedaField As FacturasFacturaMoneda
    Private centrosCostesField() As String
    Private pedidosField() As String
    Private idField As String
    ''' <summary>
    ''' Starts at 1 to match the DefaultValue on Accion, so a Factura read without an Accion
    ''' attribute still reports 1.
    ''' </summary>
    Private accionField As SByte = CType(1, SByte)

    Public Property NumArchivo() As String
        Get
            Return Me.numArchivoField
        End Get
        Set(ByVal Value As String)
            Me.numArchivoField = Value
        End Set
    End Property

    Public Property Tipo() As FacturasFacturaTipo
        Get
            Return Me.tipoField
        End Get
        Set(ByVal Value As FacturasFacturaTipo)
            Me.tipoField = Value
        End Set
    End Property

    Public Property Numero() As String
        Get
            Return Me.numeroField
        End Get
        Set(ByVal Value As String)
            Me.numeroField = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the issue date as a nested object; it is Nothing when the XML has no FechaEmision
    ''' element.
    ''' </summary>
    Public Property FechaEmision() As FacturasFacturaFechaEmision
        Get
            Return Me.fechaEmisionField
        End Get
        Set(ByVal Value As FacturasFacturaFechaEmision)
            Me.fechaEmisionField = Value
        End Set
    End Property

    Public Property Concepto() As String
        Get
            Return Me.conceptoField
        End Get
        Set(ByVal Value As String)
            Me.conceptoField = Value
        End Set
    End Property

    ''' <summary>
    ''' IRPF block, which is Nothing when absent, so check it before reading Clase, Tipo or Cuota.
    ''' </summary>
    Public Property IRPF() As FacturasFacturaIRPF
        Get
            Return Me.iRPFField
        End Get
        Set(ByVal Value As FacturasFacturaIRPF)
            Me.iRPFField = Value
        End Set
    End Property

    ''' <summary>
    ''' Suplidos is meaningful only when SuplidosSpecified is True; otherwise a 0 may mean the
    ''' element was absent rather than zero.
    ''' </summary>
    Public Property Suplidos() As Decimal
        Get
            Return Me.suplidosField
        End Get
        Set(ByVal Value As Decimal)
            Me.suplidosField = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this flag itself out of the XML. A caller that sets Suplidos must also set
    ''' this flag to True, or the value is dropped on write. For example, Suplidos = 12.5 with the
    ''' flag False writes no Suplidos element.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property SuplidosSpecified() As Boolean
        Get
            Return Me.suplidosFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.suplidosFieldSpecified = Value
        End Set
    End Property

    Public Property Portes() As Decimal
        Get
            Return Me.portesField
        End Get
        Set(ByVal Value As Decimal)
            Me.portesField = Value
        End Set
    End Property

    ''' <summary>
    ''' Same pairing as SuplidosSpecified: set it together with Portes.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property PortesSpecified() As Boolean
        Get
            Return Me.portesFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.portesFieldSpecified = Value
        End Set
    End Property

    Public Property GtoFinan() As Decimal
        Get
            Return Me.gtoFinanField
        End Get
        Set(ByVal Value As Decimal)
            Me.gtoFinanField = Value
        End Set
    End Property

    ''' <summary>
    ''' Same pairing for GtoFinan; a False value after reading means the element was missing.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property GtoFinanSpecified() As Boolean
        Get
            Return Me.gtoFinanFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.gtoFinanFieldSpecified = Value
        End Set
    End Property

    ''' <summary>
    ''' Reception date, with the same three-string layout as FechaEmision but in a separate class.
    ''' </summary>
    Public Property FechaRecepcion() As FacturasFacturaFechaRecepcion
        Get
            Return Me.fechaRecepcionField
        End Get
        Set(ByVal Value As FacturasFacturaFechaRecepcion)
            Me.fechaRecepcionField = Value
        End Set
    End Property

    Public Property LibreNumero() As Decimal
        Get
            Return Me.libreNumeroField
        End Get
        Set(ByVal Value As Decimal)
            Me.libreNumeroField = Value
        End Set
    End Property

    ''' <summary>
    ''' Pairs with LibreNumero in the same way; the four Specified flags are independent of each
    ''' other.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LibreNumeroSpecified() As Boolean
        Get
            Return Me.libreNumeroFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.libreNumeroFieldSpecified = Value
        End Set
    End Property

    ''' <summary>
    ''' LibreTexto and LibreLista are single Strings, not arrays like Palabras.
    ''' </summary>
    Public Property LibreTexto() As String
        Get
            Return Me.libreTextoField
        End Get
        Set(ByVal Value As String)
            Me.libreTextoField = Value
        End Set
    End Property

    ''' <summary>
    ''' Free date field; like the other dates, it is Nothing when the element is absent.
    ''' </summary>
    Public Property LibreFecha() As FacturasFacturaLibreFecha
        Get
            Return Me.libreFechaField
        End Get
        Set(ByVal Value As FacturasFacturaLibreFecha)
            Me.libreFechaField = Value
        End Set
    End Property

    Public Property LibreLista() As String
        Get
            Return Me.libreListaField
        End Get
        Set(ByVal Value As String)
            Me.libreListaField = Value
        End Set
    End Property

    Public Property Comentarios() As String
        Get
            Return Me.comentariosField
        End Get
        Set(ByVal Value As String)
            Me.comentariosField = Value
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return Me.totalField
        End Get
        Set(ByVal Value As Decimal)
            Me.totalField = Value
        End Set
    End Property

    ''' <summary>
    ''' Written as a Palabras wrapper with one Palabra child per string, and IsNullable:=False makes
    ''' Nothing entries be skipped rather than written as nil. Reading an empty Palabras element
    ''' gives a zero-length array, while a missing Palabras element leaves the property Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Palabra", IsNullable:=False)> _
    Public Property Palabras() As String()
        Get
            Return Me.palabrasField
        End Get
        Set(ByVal Value As String())
            Me.palabrasField = Value
        End Set
    End Property

    ''' <summary>
    ''' Entidad block, which carries its own CtaBle attribute; it is Nothing when absent.
    ''' </summary>
    Public Property Entidad() As FacturasFacturaEntidad
        Get
            Return Me.entidadField
        End Get
        Set(ByVal Value As FacturasFacturaEntidad)
            Me.entidadField = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same wrapper rule: an Impuestos element containing one Impuesto element per
    ''' FacturasFacturaImpuesto. Loop code must handle both Nothing and a zero-length array.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Impuesto", IsNullable:=False)> _
    Public Property Impuestos() As FacturasFacturaImpuesto()
        Get
            Return Me.impuestosField
        End Get
        Set(ByVal value As FacturasFacturaImpuesto())
            Me.impuestosField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlElement on an array removes the wrapper, so each string is its own Fichero element
    ''' directly inside Factura: two files give two sibling Fichero elements, and none leaves the
    ''' property Nothing. ClsFactura.Fichero is a single String, so any copy into it has to pick or
    ''' join entries.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Fichero")> _
    Public Property Fichero() As String()
        Get
            Return Me.ficheroField
        End Get
        Set(ByVal Value As String())
            Me.ficheroField = Value
        End Set
    End Property

    ''' <summary>
    ''' Adjuntos and NombreAdjuntos are single Strings, unlike the Fichero array above.
    ''' </summary>
    Public Property Adjuntos() As String
        Get
            Return Me.adjuntosField
        End Get
        Set(ByVal Value As String)
            Me.adjuntosField = Value
        End Set
    End Property

    Public Property NombreAdjuntos() As String
        Get
            Return Me.nombreAdjuntosField
        End Get
        Set(ByVal Value As String)
            Me.nombreAdjuntosField = Value
        End Set
    End Property

    ''' <summary>
    ''' FacturasFacturaCuentas has no properties, so any child elements of Cuentas are ignored on
    ''' read. A non-Nothing value writes an empty Cuentas element.
    ''' </summary>
    Public Property Cuentas() As FacturasFacturaCuentas
        Get
            Return Me.cuentasField
        End Get
        Set(ByVal Value As FacturasFacturaCuentas)
            Me.cuentasField = Value
        End Set
    End Property

    ''' <summary>
    ''' Currency block; it is Nothing when the invoice has no Moneda element.
    ''' </summary>
    Public Property Moneda() As FacturasFacturaMoneda
        Get
            Return Me.monedaField
        End Get
        Set(ByVal Value As FacturasFacturaMoneda)
            Me.monedaField = Value
        End Set
    End Property

    ''' <summary>
    ''' A CentrosCostes wrapper with CentroCostes items, following the same Nothing-versus-empty
    ''' rule as Palabras.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("CentroCostes", IsNullable:=False)> _
    Public Property CentrosCostes() As String()
        Get
            Return Me.centrosCostesField
        End Get
        Set(ByVal Value As String())
            Me.centrosCostesField = Value
        End Set
    End Property

    ''' <summary>
    ''' A Pedidos wrapper with Pedido items, following the same rule.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Pedido", IsNullable:=False)> _
    Public Property Pedidos() As String()
        Get
            Return Me.pedidosField
        End Get
        Set(ByVal Value As String())
            Me.pedidosField = Value
        End Set
    End Property

    ''' <summary>
    ''' Written as an Id attribute on Factura, for example &lt;Factura Id="F1"&gt;; a value of
    ''' Nothing means no attribute is written.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal Value As String)
            Me.idField = Value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue 1 makes XmlSerializer omit the attribute when Accion is 1 and write it
    ''' otherwise. Accion = 1 writes a bare &lt;Factura&gt;, while Accion = 2 writes &lt;Factura
    ''' Accion="2"&gt;. SByte limits the value to -128..127, so an attribute value outside that
    ''' range makes deserialization fail.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(), _
     System.ComponentModel.DefaultValueAttribute(GetType(SByte), "1")> _
    Public Property Accion() As SByte
        Get
            Return Me.accionField
        End Get
        Set(ByVal Value As SByte)
            Me.accionField = Value
        End Set
    End Property
End Class
#Region "Factura Clases"

''' <summary>
''' Holds a date as three child elements. The schema type is integer, but the properties are
''' Strings, so callers receive text such as "9" rather than numbers.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaFechaEmision
    Private diaField As String
    Private mesField As String
    Private anoField As String

    ''' <summary>
    ''' Parse the parts before comparing them: as strings "10" sorts before "9", so ordering dates
    ''' by these parts needs a numeric conversion first.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Dia() As String
        Get
            Return Me.diaField
        End Get
        Set(ByVal Value As String)
            Me.diaField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Mes() As String
        Get
            Return Me.mesField
        End Get
        Set(ByVal Value As String)
            Me.mesField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Ano() As String
        Get
            Return Me.anoField
        End Get
        Set(ByVal Value As String)
            Me.anoField = Value
        End Set
    End Property
End Class

''' <summary>
''' Same layout as FacturasFacturaFechaEmision; a change to one date class does not carry over to
''' the others.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaFechaRecepcion
    Private diaField As String
    Private mesField As String
    Private anoField As String

    ''' <summary>
    ''' Mes and Ano follow the same string-for-integer rule. Nothing here checks that Dia and Mes
    ''' form a real date, so day 31 with month 2 is accepted as given.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Dia() As String
        Get
            Return Me.diaField
        End Get
        Set(ByVal Value As String)
            Me.diaField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Mes() As String
        Get
            Return Me.mesField
        End Get
        Set(ByVal Value As String)
            Me.mesField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Ano() As String
        Get
            Return Me.anoField
        End Get
        Set(ByVal Value As String)
            Me.anoField = Value
        End Set
    End Property
End Class

''' <summary>
''' Optional free date, in the same three-part string form.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaLibreFecha
    Private diaField As String
    Private mesField As String
    Private anoField As String

    ''' <summary>
    ''' Each part may be Nothing on its own if its element is missing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Dia() As String
        Get
            Return Me.diaField
        End Get
        Set(ByVal Value As String)
            Me.diaField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Mes() As String
        Get
            Return Me.mesField
        End Get
        Set(ByVal Value As String)
            Me.mesField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Ano() As String
        Get
            Return Me.anoField
        End Get
        Set(ByVal Value As String)
            Me.anoField = Value
        End Set
    End Property
End Class

''' <summary>
''' Entidad details: names, contacts and notes as plain text, a nested Direccion, and CtaBle written
''' as an attribute of the Entidad element.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaEntidad
    Private nombreField As String
    Private apellidosField As String
    Private contactoField As String
    Private cifField As String
    Private telefono1Field As String
    Private telefono2Field As String
    Private faxField As String
    Private correoField As String
    Private codigoClienteField As String
    Private contactoAdmonField As String
    Private correoAdmonField As String
    Private notasField As String
    ''' <summary>
    ''' Stays Nothing unless a Direccion element is read or a value is assigned.
    ''' </summary>
    Private direccionField As FacturasFacturaEntidadDireccion
    Private ctaBleField As String

    ''' <summary>
    ''' Nombre and Apellidos are separate elements and are never combined here.
    ''' </summary>
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set(ByVal Value As String)
            Me.nombreField = Value
        End Set
    End Property

    Public Property Apellidos() As String
        Get
            Return Me.apellidosField
        End Get
        Set(ByVal Value As String)
            Me.apellidosField = Value
        End Set
    End Property

    Public Property Contacto() As String
        Get
            Return Me.contactoField
        End Get
        Set(ByVal Value As String)
            Me.contactoField = Value
        End Set
    End Property

    Public Property Cif() As String
        Get
            Return Me.cifField
        End Get
        Set(ByVal Value As String)
            Me.cifField = Value
        End Set
    End Property

    Public Property Telefono1() As String
        Get
            Return Me.telefono1Field
        End Get
        Set(ByVal Value As String)
            Me.telefono1Field = Value
        End Set
    End Property

    Public Property Telefono2() As String
        Get
            Return Me.telefono2Field
        End Get
        Set(ByVal Value As String)
            Me.telefono2Field = Value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return Me.faxField
        End Get
        Set(ByVal Value As String)
            Me.faxField = Value
        End Set
    End Property

    Public Property Correo() As String
        Get
            Return Me.correoField
        End Get
        Set(ByVal Value As String)
            Me.correoField = Value
        End Set
    End Property

    Public Property CodigoCliente() As String
        Get
            Return Me.codigoClienteField
        End Get
        Set(ByVal Value As String)
            Me.codigoClienteField = Value
        End Set
    End Property

    Public Property ContactoAdmon() As String
        Get
            Return Me.contactoAdmonField
        End Get
        Set(ByVal Value As String)
            Me.contactoAdmonField = Value
        End Set
    End Property

    Public Property CorreoAdmon() As String
        Get
            Return Me.correoAdmonField
        End Get
        Set(ByVal Value As String)
            Me.correoAdmonField = Value
        End Set
    End Property

    Public Property Notas() As String
        Get
            Return Me.notasField
        End Get
        Set(ByVal Value As String)
            Me.notasField = Value
        End Set
    End Property

    Public Property Direccion() As FacturasFacturaEntidadDireccion
        Get
            Return Me.direccionField
        End Get
        Set(ByVal Value As FacturasFacturaEntidadDireccion)
            Me.direccionField = Value
        End Set
    End Property

    ''' <summary>
    ''' Written as an attribute on the Entidad element, for example &lt;Entidad CtaBle="X"&gt;; all
    ''' other members are child elements.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property CtaBle() As String
        Get
            Return Me.ctaBleField
        End Get
        Set(ByVal Value As String)
            Me.ctaBleField = Value
        End Set
    End Property
End Class

''' <summary>
''' Entidad address with the same five text parts as FacturasEmisorDireccionEmisor but unsuffixed
''' element names, so the two classes are not interchangeable.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaEntidadDireccion
    Private calleField As String
    Private poblacionField As String
    Private provinciaField As String
    Private codPostalField As String
    Private paisField As String

    Public Property Calle() As String
        Get
            Return Me.calleField
        End Get
        Set(ByVal Value As String)
            Me.calleField = Value
        End Set
    End Property

    Public Property Poblacion() As String
        Get
            Return Me.poblacionField
        End Get
        Set(ByVal Value As String)
            Me.poblacionField = Value
        End Set
    End Property

    Public Property Provincia() As String
        Get
            Return Me.provinciaField
        End Get
        Set(ByVal Value As String)
            Me.provinciaField = Value
        End Set
    End Property

    Public Property CodPostal() As String
        Get
            Return Me.codPostalField
        End Get
        Set(ByVal Value As String)
            Me.codPostalField = Value
        End Set
    End Property

    Public Property Pais() As String
        Get
            Return Me.paisField
        End Get
        Set(ByVal Value As String)
            Me.paisField = Value
        End Set
    End Property
End Class

''' <summary>
''' One Impuesto entry: decimal rate, base and quota values, a Recargo flag, text account fields,
''' and Specified flags for ClaseImpuesto and CuotaReq.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaImpuesto
    Private claseImpuestoField As FacturasFacturaImpuestoClaseImpuesto
    ''' <summary>
    ''' ClaseImpuesto is not written unless this flag is True. After reading, False means the
    ''' element was absent and the enum holds its default value.
    ''' </summary>
    Private claseImpuestoFieldSpecified As Boolean
    Private nombreField As String
    ''' <summary>
    ''' Tipo, RecEq, Base and CuotaIva have no Specified flag, so they are always written and read
    ''' as 0 when missing.
    ''' </summary>
    Private tipoField As Decimal
    Private recEqField As Decimal
    Private tipoOpeField As String
    Private baseField As Decimal
    Private cuotaIvaField As Decimal
    Private recargoField As Boolean
    Private cuotaReqField As Decimal
    Private cuotaReqFieldSpecified As Boolean
    Private ctaIvaField As String
    Private ctaRecField As String

    Public Property ClaseImpuesto() As FacturasFacturaImpuestoClaseImpuesto
        Get
            Return Me.claseImpuestoField
        End Get
        Set(ByVal Value As FacturasFacturaImpuestoClaseImpuesto)
            Me.claseImpuestoField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ClaseImpuestoSpecified() As Boolean
        Get
            Return Me.claseImpuestoFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.claseImpuestoFieldSpecified = Value
        End Set
    End Property

    ''' <summary>
    ''' Free-text tax name, stored independently of the ClaseImpuesto enum.
    ''' </summary>
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set(ByVal Value As String)
            Me.nombreField = Value
        End Set
    End Property

    Public Property Tipo() As Decimal
        Get
            Return Me.tipoField
        End Get
        Set(ByVal Value As Decimal)
            Me.tipoField = Value
        End Set
    End Property

    Public Property RecEq() As Decimal
        Get
            Return Me.recEqField
        End Get
        Set(ByVal Value As Decimal)
            Me.recEqField = Value
        End Set
    End Property

    Public Property TipoOpe() As String
        Get
            Return Me.tipoOpeField
        End Get
        Set(ByVal Value As String)
            Me.tipoOpeField = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here checks CuotaIva against Base times Tipo. For example, Base 100 and Tipo 21 with
    ''' CuotaIva 20 is accepted unchanged.
    ''' </summary>
    Public Property Base() As Decimal
        Get
            Return Me.baseField
        End Get
        Set(ByVal Value As Decimal)
            Me.baseField = Value
        End Set
    End Property

    Public Property CuotaIva() As Decimal
        Get
            Return Me.cuotaIvaField
        End Get
        Set(ByVal Value As Decimal)
            Me.cuotaIvaField = Value
        End Set
    End Property

    ''' <summary>
    ''' Recargo is a plain Boolean, always written; a missing element reads as False.
    ''' ClsImpuesto.NormalizarImpuesto clears its own CuotaReq and TipoRec when its Recargo is False
    ''' or its CuotaReq is 0 or less.
    ''' </summary>
    Public Property Recargo() As Boolean
        Get
            Return Me.recargoField
        End Get
        Set(ByVal Value As Boolean)
            Me.recargoField = Value
        End Set
    End Property

    Public Property CuotaReq() As Decimal
        Get
            Return Me.cuotaReqField
        End Get
        Set(ByVal Value As Decimal)
            Me.cuotaReqField = Value
        End Set
    End Property

    ''' <summary>
    ''' Set this flag together with CuotaReq. For example, CuotaReq = 5.20 with this flag False
    ''' writes no CuotaReq element at all.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property CuotaReqSpecified() As Boolean
        Get
            Return Me.cuotaReqFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.cuotaReqFieldSpecified = Value
        End Set
    End Property

    ''' <summary>
    ''' The account fields are Strings, while ClsImpuesto.CtaIva is a Decimal, so copying one to the
    ''' other needs a conversion that fails on non-numeric text.
    ''' </summary>
    Public Property CtaIva() As String
        Get
            Return Me.ctaIvaField
        End Get
        Set(ByVal Value As String)
            Me.ctaIvaField = Value
        End Set
    End Property

    Public Property CtaRec() As String
        Get
            Return Me.ctaRecField
        End Get
        Set(ByVal Value As String)
            Me.ctaRecField = Value
        End Set
    End Property
End Class

''' <summary>
''' Currency data: Moneda holds the currency text, ImporteOriginal is always written, and Cambio is
''' optional through CambioSpecified.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaMoneda
    Private monedaField As String
    ''' <summary>
    ''' ImporteOriginal has no Specified flag; it is always written and reads as 0 when absent.
    ''' </summary>
    Private importeOriginalField As Decimal
    Private cambioField As Decimal
    Private cambioFieldSpecified As Boolean
    Private fechaCambioField As FacturasFacturaMonedaFechaCambio

    ''' <summary>
    ''' The element nests as &lt;Moneda&gt;&lt;Moneda&gt;…&lt;/Moneda&gt;&lt;/Moneda&gt;, because
    ''' this property shares its name with the parent's Moneda property.
    ''' </summary>
    Public Property Moneda() As String
        Get
            Return Me.monedaField
        End Get
        Set(ByVal Value As String)
            Me.monedaField = Value
        End Set
    End Property

    Public Property ImporteOriginal() As Decimal
        Get
            Return Me.importeOriginalField
        End Get
        Set(ByVal Value As Decimal)
            Me.importeOriginalField = Value
        End Set
    End Property

    ''' <summary>
    ''' A Cambio of 0 with CambioSpecified False means the rate was absent, so check CambioSpecified
    ''' before using the value.
    ''' </summary>
    Public Property Cambio() As Decimal
        Get
            Return Me.cambioField
        End Get
        Set(ByVal Value As Decimal)
            Me.cambioField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property CambioSpecified() As Boolean
        Get
            Return Me.cambioFieldSpecified
        End Get
        Set(ByVal Value As Boolean)
            Me.cambioFieldSpecified = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing when no FechaCambio element exists.
    ''' </summary>
    Public Property FechaCambio() As FacturasFacturaMonedaFechaCambio
        Get
            Return Me.fechaCambioField
        End Get
        Set(ByVal Value As FacturasFacturaMonedaFechaCambio)
            Me.fechaCambioField = Value
        End Set
    End Property
End Class

''' <summary>
''' Exchange-rate date, the fourth copy of the day, month and year string layout.
''' </summary>
<Serializable(), _
GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
DebuggerStepThrough(), _
DesignerCategoryAttribute("code"), _
XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaMonedaFechaCambio
    Private diaField As String
    Private mesField As String
    Private anoField As String

    ''' <summary>
    ''' Dia may arrive as "05" or as "5", and the two are kept as different strings, so compare
    ''' parsed numbers rather than text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Dia() As String
        Get
            Return Me.diaField
        End Get
        Set(ByVal Value As String)
            Me.diaField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Mes() As String
        Get
            Return Me.mesField
        End Get
        Set(ByVal Value As String)
            Me.mesField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")> _
    Public Property Ano() As String
        Get
            Return Me.anoField
        End Get
        Set(ByVal Value As String)
            Me.anoField = Value
        End Set
    End Property
End Class
#End Region

''' <summary>
''' Root element of LibroRegistro.xml: the issuer and one Factura element per invoice.
''' </summary>
<Serializable(), _
 GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 DebuggerStepThrough(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True), _
 XmlRootAttribute([Namespace]:="", IsNullable:=False)> _
Public Class Facturas
    ''' <summary>
    ''' The single issuer for the whole file; it is Nothing if the root has no Emisor element.
    ''' </summary>
    Private emisorField As FacturasEmisor
    ''' <summary>
    ''' Filled from the Factura elements in document order.
    ''' </summary>
    Private facturaField() As FacturasFactura

    Public Property Emisor() As FacturasEmisor
        Get
            Return Me.emisorField
        End Get
        Set(ByVal Value As FacturasEmisor)
            Me.emisorField = Value
        End Set
    End Property

    ''' <summary>
    ''' No wrapper is used, so each invoice is a Factura element directly under the root: three
    ''' invoices give three sibling Factura elements. A file with no invoices leaves Factura as
    ''' Nothing, not an empty array, so check it before looping.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Factura")> _
    Public Property Factura() As FacturasFactura()
        Get
            Return Me.facturaField
        End Get
        Set(ByVal Value As FacturasFactura())
            Me.facturaField = Value
        End Set
    End Property
End Class

''' <summary>
''' Inline type of IRPF: class, rate and quota of the withholding.
''' </summary>
<Serializable(), _
 GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 DebuggerStepThrough(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaIRPF
    Private claseField As String
    Private tipoField As String
    ''' <summary>
    ''' Cuota is a Decimal with no Specified flag, so it is always written and reads as 0 when
    ''' missing, while Clase and Tipo are Strings that stay Nothing. These types match ClsFactura's
    ''' CuotaIrpf, ClaseIrpf and TipoIRPF.
    ''' </summary>
    Private cuotaField As Decimal

    Public Property Clase() As String
        Get
            Return Me.claseField
        End Get
        Set(ByVal Value As String)
            Me.claseField = Value
        End Set
    End Property

    Public Property Tipo() As String
        Get
            Return Me.tipoField
        End Get
        Set(ByVal Value As String)
            Me.tipoField = Value
        End Set
    End Property

    Public Property Cuota() As Decimal
        Get
            Return Me.cuotaField
        End Get
        Set(ByVal Value As Decimal)
            Me.cuotaField = Value
        End Set
    End Property
End Class

''' <summary>
''' Inline type of Cuentas. Nothing reads its content.
''' </summary>
<Serializable(), _
 GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 DebuggerStepThrough(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True)> _
Public Class FacturasFacturaCuentas
End Class
