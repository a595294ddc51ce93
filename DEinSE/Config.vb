Imports System.Xml.Serialization

''' <summary>
''' The root of the configuration file DEinSE.xml: one section per document type. A section absent
''' from the file stays Nothing.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd"), XmlRoot([Namespace]:="http://tempuri.org/Config.xsd", IsNullable:=False)>
Public Class Config
    Public Property Part As ConfigPart

    Public Property [Assembly] As ConfigAssembly

    Public Property Weldment As ConfigWeldment

    Public Property Sheetmetal As ConfigSheetmetal

    Public Property Draft As ConfigDraft

End Class

''' <summary>
''' Same shape as ConfigPart, with the 2D outputs of a drawing.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class ConfigDraft
    <XmlElement("SaveAsFile2D")>
    Public Property SaveAsFile2D As SaveAsFile2D()

    <XmlElement("SaveAsPicture2D")>
    Public Property SaveAsPicture2D As SaveAsPicture2D()

    <XmlElement("PrintToFile2D")>
    Public Property PrintToFile2D As PrintToFile2D()

End Class

''' <summary>
''' Whether the selection named Id makes the output.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class UsageValue
    <XmlAttribute()>
    Public Property Id As String
    ' * Id
    <XmlAttribute()>
    Public Property Use As Boolean
    ' * Use
End Class

''' <summary>
''' The document's own folder plus Subdir.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class TargetCurrent
    <XmlAttribute()>
    Public Property Subdir As String
    ' * Subdir
End Class

''' <summary>
''' One fixed folder.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class TargetFixed
    <XmlAttribute()>
    Public Property Directory As String
    ' * Directory
End Class

''' <summary>
''' Targetroot plus the document's folder relative to Sourceroot.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class TargetStructured
    <XmlAttribute()>
    Public Property Sourceroot As String
    ' * Sourceroot
    <XmlAttribute()>
    Public Property Targetroot As String
    ' * Targetroot
End Class
