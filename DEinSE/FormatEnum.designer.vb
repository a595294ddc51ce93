Option Strict Off
Option Explicit On

Imports System
Imports System.Xml
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/Config.xsd")>  _
Public Enum FormatEnum
    
    '''<remarks/>
    SE
    
    '''<remarks/>
    A0
    
    '''<remarks/>
    A1
    
    '''<remarks/>
    A2
    
    '''<remarks/>
    A3
    
    '''<remarks/>
    A4
End Enum
