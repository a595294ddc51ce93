Option Strict Off
Option Explicit On

Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace OldConfig
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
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
    
End Namespace
