' Classes that XmlSerializer maps to and from an export configuration document. Each job class
' describes one output kind (saving as a file, saving as a picture, printing to a file) in a 2D or
' 3D form. Each job class carries a repeated Usage list, a Target and an AutoGenerate block as
' child elements, and scalar settings as XML attributes. ConfigPart, ConfigAssembly,
' ConfigWeldment and ConfigSheetmetal each hold arrays of the three 3D job kinds. A DefaultValue
' attribute makes XmlSerializer leave that attribute out when the value equals the default. Each
' such default matches its property initializer, so an absent attribute reads back unchanged.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.reflection

''' <summary>
''' DPI, Black and Format are written only when they differ from their defaults. For example, DPI
''' 1200 produces no DPI attribute, while DPI 600 writes DPI="600". A file without DPI deserializes
''' to 1200 through the initializer.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class SaveAsFile2D
    ''' <summary>
    ''' Without an XmlAttribute marker this is written as a nested DraftOptions child element. A
    ''' Nothing value writes no element.
    ''' </summary>
    Public Property DraftOptions As DraftOptions

    ''' <summary>
    ''' XmlElement on an array writes each entry as its own flat Usage element with no wrapping
    ''' element. When no Usage elements are present, the property stays Nothing rather than becoming
    ''' an empty array.
    ''' </summary>
    <XmlElement("Usage")>
    Public Property Usage As UsageValue()

    Public Property Target As Target

    Public Property AutoGenerate As AutoGenerate

    ''' <summary>
    ''' A plain string child element that is omitted while the value is Nothing.
    ''' </summary>
    Public Property ConfigurationFile As String
    ' + ConfigurationFile

    <XmlAttribute()>
    Public Property Active() As Boolean
    ' * Active
    <XmlAttribute()>
    Public Property Extension As String
    ' * Extension
    <XmlAttribute()>
    Public Property Ident As String
    ' * Ident
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property Black As Boolean = False
    ' * Black
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(1200)>
    Public Property DPI As Integer = 1200
    ' * DPI
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(FormatEnum.SE)>
    Public Property Format As FormatEnum = FormatEnum.SE
    ' * Format
End Class

''' <summary>
''' OnlyIfUptodate and SaveWithBlattName have no DefaultValue, so they are always written, even as
''' "false". Blatt is omitted only when it is Nothing.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class DraftOptions
    <XmlAttribute()>
    Public Property OnlyIfUptodate As Boolean
    ' * OnlyIfUptodate
    <XmlAttribute()>
    Public Property Blatt As String
    ' * Blatt
    <XmlAttribute()>
    Public Property SaveWithBlattName As Boolean
    ' * SaveWithBlattName

End Class

''' <summary>
''' Like PrintToFile2D, but without DraftOptions. The shared Target and AutoGenerate classes are
''' reused unchanged across all job kinds.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class PrintToFile3D
    <XmlElement("Usage")>
    Public Property Usage As UsageValue()

    Public Property Target As Target

    Public Property AutoGenerate As AutoGenerate

    ''' <summary>
    ''' Active and Black have no declared default, so every serialized PrintToFile3D carries both.
    ''' Format is dropped when it equals FormatEnum.SE.
    ''' </summary>
    <XmlAttribute()>
    Public Property Active As Boolean
    ' * Active
    <XmlAttribute()>
    Public Property Extension As String
    ' * Extension
    <XmlAttribute()>
    Public Property Ident As String
    ' * Ident
    <XmlAttribute()>
    Public Property Printername As String
    ' * Printername
    <XmlAttribute()>
    Public Property Black As Boolean
    ' * Black
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(FormatEnum.SE)>
    Public Property Format As FormatEnum = FormatEnum.SE
    ' * Format
End Class

''' <summary>
''' Fixed, Current and Structured are separate optional child elements, and any that are Nothing are
''' not written. FilenameFrom is an attribute on the Target element itself.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class Target
    ''' <summary>
    ''' The brackets only escape the identifier, so the element name stays Fixed.
    ''' </summary>
    Public Property [Fixed] As TargetFixed
    ' 1 - Fixed
    Public Property Current As TargetCurrent
    ' 1 - Current
    Public Property Structured As TargetStructured
    ' 1 - Structured
    <XmlAttribute()>
    Public Property FilenameFrom As String
    ' * FilenameFrom


End Class

''' <summary>
''' Flags and directory filters for automatic generation. OnClose and OnSave are always serialized.
''' The two FF flags and the two directory strings are omitted at their defaults of False and empty.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class AutoGenerate
    ''' <summary>
    ''' Because IncludeDirectories and ExcludeDirectories default to "", both an empty string and
    ''' Nothing produce no attribute. Reading an element without them yields "".
    ''' </summary>
    <XmlAttribute()>
    Public Property OnClose As Boolean
    ' * OnClose
    <XmlAttribute()>
    Public Property OnSave As Boolean
    ' * OnSave
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property FFreleased As Boolean = False
    ' + FFreleased
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property [FFfixed] As Boolean = False
    ' + FFfixed
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute("")>
    Public Property [IncludeDirectories] As String = ""
    ' + IncludeDirectories
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute("")>
    Public Property [ExcludeDirectories] As String = ""
    ' + ExcludeDirectories

End Class

''' <summary>
''' DPI, Width and Height have no DefaultValue or initializer, so they are always written. A missing
''' attribute reads back as 0, for example Width="0" or no Width at all.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class SaveAsPicture3D
    <XmlElement("Usage")>
    Public Property Usage As UsageValue()

    Public Property Target As Target

    Public Property AutoGenerate As AutoGenerate

    <XmlAttribute()>
    Public Property Active As Boolean
    ' * Active

    <XmlAttribute()>
    Public Property Extension As String
    ' * Extension

    <XmlAttribute()>
    Public Property Ident As String
    ' * Ident

    <XmlAttribute()>
    Public Property DPI As Integer
    ' * DPI

    <XmlAttribute()>
    Public Property Black As Boolean
    ' * Black

    <XmlAttribute()>
    Public Property Width As Integer
    ' * Width

    <XmlAttribute()>
    Public Property Height As Integer
    ' * Height

End Class

''' <summary>
''' Shares the ConfigurationFile child element with SaveAsFile2D, but has no DraftOptions and no
''' DPI, Black or Format attributes.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class SaveAsFile3D
    <XmlElement("Usage")>
    Public Property Usage As UsageValue()

    ''' <summary>
    ''' Target and AutoGenerate are child elements here, as in every job class.
    ''' </summary>
    Public Property Target As Target

    Public Property AutoGenerate As AutoGenerate

    Public Property ConfigurationFile As String
    ' + ConfigurationFile

    <XmlAttribute()>
    Public Property Active As Boolean
    ' * Active

    <XmlAttribute()>
    Public Property Extension As String
    ' * Extension

    <XmlAttribute()>
    Public Property Ident As String
    ' * Ident

End Class

''' <summary>
''' The 2D print job. It adds DraftOptions and otherwise mirrors PrintToFile3D attribute for
''' attribute.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class PrintToFile2D
    <XmlElement("Usage")>
    Public Property Usage As UsageValue()

    Public Property Target As Target

    Public Property AutoGenerate As AutoGenerate

    ''' <summary>
    ''' Omitted entirely when Nothing, so callers reading it must allow for a missing block.
    ''' </summary>
    Public Property DraftOptions As DraftOptions
    ' + DraftOptions

    <XmlAttribute()>
    Public Property Active As Boolean
    ' * Active
    <XmlAttribute()>
    Public Property Extension As String
    ' * Extension
    <XmlAttribute()>
    Public Property Ident As String
    ' * Ident
    <XmlAttribute()>
    Public Property Printername As String
    ' * Printername
    <XmlAttribute()>
    Public Property Black As Boolean
    ' * Black
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(FormatEnum.SE)>
    Public Property Format As FormatEnum = FormatEnum.SE
    ' * Format
End Class

''' <summary>
''' Unlike SaveAsFile2D, DPI here has no default. An absent DPI attribute therefore reads as 0
''' rather than 1200.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType([Namespace]:="http://tempuri.org/Config.xsd")>
Public Class SaveAsPicture2D
    Public Property DraftOptions As DraftOptions

    <XmlElement("Usage")>
    Public Property Usage As UsageValue()

    Public Property Target As Target

    Public Property AutoGenerate As AutoGenerate

    <XmlAttribute()>
    Public Property Active As Boolean
    ' * Active
    <XmlAttribute()>
    Public Property Extension As String
    ' * Extension
    <XmlAttribute()>
    Public Property Ident As String
    ' * Ident
    <XmlAttribute()>
    Public Property DPI As Integer
    ' * DPI
    <XmlAttribute()>
    Public Property Black As Boolean
    ' * Black
    <XmlAttribute()>
    <System.ComponentModel.DefaultValueAttribute(FormatEnum.SE)>
    Public Property Format As FormatEnum = FormatEnum.SE
    ' * Format
End Class

''' <summary>
''' AnonymousType marks this as an inline type whose element name comes from where it is used. Each
''' array collects every repeated element of that name directly under it.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class ConfigPart
    ''' <summary>
    ''' Any of the three arrays is Nothing when no element of that kind appears.
    ''' </summary>
    <XmlElement("SaveAsFile3D")>
    Public Property SaveAsFile3D As SaveAsFile3D()

    <XmlElement("SaveAsPicture3D")>
    Public Property SaveAsPicture3D As SaveAsPicture3D()

    <XmlElement("PrintToFile3D")>
    Public Property PrintToFile3D As PrintToFile3D()

End Class

''' <summary>
''' Same three job arrays as ConfigPart, so code handling 3D jobs can treat all four containers
''' alike.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class ConfigAssembly
    <XmlElement("SaveAsFile3D")>
    Public Property SaveAsFile3D As SaveAsFile3D()

    <XmlElement("SaveAsPicture3D")>
    Public Property SaveAsPicture3D As SaveAsPicture3D()

    <XmlElement("PrintToFile3D")>
    Public Property PrintToFile3D As PrintToFile3D()

End Class

''' <summary>
''' Same structure as ConfigPart and ConfigAssembly.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class ConfigWeldment
    <XmlElement("SaveAsFile3D")>
    Public Property SaveAsFile3D As SaveAsFile3D()

    <XmlElement("SaveAsPicture3D")>
    Public Property SaveAsPicture3D As SaveAsPicture3D()

    <XmlElement("PrintToFile3D")>
    Public Property PrintToFile3D As PrintToFile3D()

End Class

''' <summary>
''' Same structure as the other three containers. It has no 2D job arrays.
''' </summary>
<Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "4.6.1055.0"), DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://tempuri.org/Config.xsd")>
Public Class ConfigSheetmetal
    <XmlElement("SaveAsFile3D")>
    Public Property SaveAsFile3D As SaveAsFile3D()

    <XmlElement("SaveAsPicture3D")>
    Public Property SaveAsPicture3D As SaveAsPicture3D()

    <XmlElement("PrintToFile3D")>
    Public Property PrintToFile3D As PrintToFile3D()

End Class
