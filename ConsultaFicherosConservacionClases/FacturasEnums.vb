' Enumerations for the invoice type and tax class used by XML serialization; member names are
' written as XML text unless an XmlEnum attribute gives other text.
Option Strict On
Option Explicit On

Imports System
Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Enum FacturasFacturaTipo

    Emitida

    Recibida
End Enum


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Enum FacturasFacturaImpuestoClaseImpuesto

    IVA

    <System.Xml.Serialization.XmlEnumAttribute("NO SUJETO")> _
    NOSUJETO

    IPSI

    IGIC

    Otro

    ITPAJD

    IE

    Ra

    IGTECM

    IECDPCAC

    IIIMAB

    ICIO

    IMVDN

    IMSN

    IMGSN

    IMPN

    ''' <summary>
    ''' Item stands for an empty string in the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("")> _
    Item
End Enum
