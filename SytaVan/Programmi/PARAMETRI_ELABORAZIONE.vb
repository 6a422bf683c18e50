' Holds one set of parameters that XmlSerializer reads from or writes to XML: each public property
' maps to a child element of a root element with no namespace. Each property only reads or writes
' its private backing field, and the class itself checks none of the values.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' AnonymousType means the class has no named schema type of its own, and IsNullable false means
''' the root element is never written with xsi:nil.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=false)>  _
Public Class PARAMETRI_ELABORAZIONE
    
    Private cODOGGETTOField As String
    
    Private tIPOField As String
    
    ''' <summary>
    ''' If the element is missing from the XML, XmlSerializer leaves these numeric fields at their
    ''' default of 0.
    ''' </summary>
    Private dA_NUMDOCField As UInteger
    
    Private a_NUMDOCField As UInteger
    
    Private dA_SERIEField As String
    
    Private a_SERIEField As String
    
    ''' <summary>
    ''' Dates are kept as strings, so deserialization accepts any text here and this class enforces
    ''' no date format.
    ''' </summary>
    Private dA_DATAField As String
    
    Private a_DATAField As String
    
    ''' <summary>
    ''' Unlike the other DA_ values, this one has no matching A_ field.
    ''' </summary>
    Private dA_DATA_AGGIORNAMENTOField As String
    
    Public Property CODOGGETTO() As String
        Get
            Return Me.cODOGGETTOField
        End Get
        Set
            Me.cODOGGETTOField = value
        End Set
    End Property
    
    Public Property TIPO() As String
        Get
            Return Me.tIPOField
        End Get
        Set
            Me.tIPOField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DA_NUMDOC and A_NUMDOC are UInteger, so they accept up to 4294967295, and an XML value
    ''' outside that range makes deserialization fail.
    ''' </summary>
    Public Property DA_NUMDOC() As UInteger
        Get
            Return Me.dA_NUMDOCField
        End Get
        Set
            Me.dA_NUMDOCField = value
        End Set
    End Property
    
    Public Property A_NUMDOC() As UInteger
        Get
            Return Me.a_NUMDOCField
        End Get
        Set
            Me.a_NUMDOCField = value
        End Set
    End Property
    
    Public Property DA_SERIE() As String
        Get
            Return Me.dA_SERIEField
        End Get
        Set
            Me.dA_SERIEField = value
        End Set
    End Property
    
    Public Property A_SERIE() As String
        Get
            Return Me.a_SERIEField
        End Get
        Set
            Me.a_SERIEField = value
        End Set
    End Property
    
    Public Property DA_DATA() As String
        Get
            Return Me.dA_DATAField
        End Get
        Set
            Me.dA_DATAField = value
        End Set
    End Property
    
    Public Property A_DATA() As String
        Get
            Return Me.a_DATAField
        End Get
        Set
            Me.a_DATAField = value
        End Set
    End Property
    
    Public Property DA_DATA_AGGIORNAMENTO() As String
        Get
            Return Me.dA_DATA_AGGIORNAMENTOField
        End Get
        Set
            Me.dA_DATA_AGGIORNAMENTOField = value
        End Set
    End Property
End Class
