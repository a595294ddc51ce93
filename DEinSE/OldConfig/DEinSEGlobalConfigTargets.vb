Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace OldConfig

'''<remarks>The global section of an old file; reading an old file needs nothing of it.</remarks>
<System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigGlobal
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class TargetCurrent

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property subdir() As String
End Class

'''<remarks/>
<System.SerializableAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class TargetFixed

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property directory() As String
End Class

End Namespace
