Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace OldConfig

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd", IsNullable:=false)>  _
Partial Public Class DEinSEGlobalConfig
    
    Private globalField As DEinSEGlobalConfigGlobal
    
    Private draftField As DEinSEGlobalConfigDraft
    
    Private partField As DEinSEGlobalConfigPart
    
    Private assemblyField As DEinSEGlobalConfigAssembly
    
    Private weldmentField As DEinSEGlobalConfigWeldment
    
    Private sheetmetalField As DEinSEGlobalConfigSheetmetal
    
    '''<remarks/>
    Public Property [Global]() As DEinSEGlobalConfigGlobal
        Get
            Return Me.globalField
        End Get
        Set
            Me.globalField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Draft() As DEinSEGlobalConfigDraft
        Get
            Return Me.draftField
        End Get
        Set
            Me.draftField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Part() As DEinSEGlobalConfigPart
        Get
            Return Me.partField
        End Get
        Set
            Me.partField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property [Assembly]() As DEinSEGlobalConfigAssembly
        Get
            Return Me.assemblyField
        End Get
        Set
            Me.assemblyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Weldment() As DEinSEGlobalConfigWeldment
        Get
            Return Me.weldmentField
        End Get
        Set
            Me.weldmentField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Sheetmetal() As DEinSEGlobalConfigSheetmetal
        Get
            Return Me.sheetmetalField
        End Get
        Set
            Me.sheetmetalField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigGlobalPrintersPrinterFormats
    
    Private formatField() As DEinSEGlobalConfigGlobalPrintersPrinterFormatsFormat
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Format")>  _
    Public Property Format() As DEinSEGlobalConfigGlobalPrintersPrinterFormatsFormat()
        Get
            Return Me.formatField
        End Get
        Set
            Me.formatField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigGlobalPrintersPrinterFormatsFormat
    
    Private nameField As FormatEnum
    
    Private constantField As Integer
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property name() As FormatEnum
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property constant() As Integer
        Get
            Return Me.constantField
        End Get
        Set
            Me.constantField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class SaveAsPicturePart
    
    Private targetField As Target
    
    Private draftOptionsField As DraftOptions
    
    Private autoGenerateField As PrinterOutputAutoGenerate
    
    Private identField As String
    
    Private activeField As Boolean
    
    Private extensionField As String
    
    Private widthField As Integer
    
    Private dpiField As Integer
    
    Private blackField As Boolean
    
    Private heightField As Integer
    
    '''<remarks/>
    Public Property Target() As Target
        Get
            Return Me.targetField
        End Get
        Set
            Me.targetField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DraftOptions() As DraftOptions
        Get
            Return Me.draftOptionsField
        End Get
        Set
            Me.draftOptionsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AutoGenerate() As PrinterOutputAutoGenerate
        Get
            Return Me.autoGenerateField
        End Get
        Set
            Me.autoGenerateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Ident() As String
        Get
            Return Me.identField
        End Get
        Set
            Me.identField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Active() As Boolean
        Get
            Return Me.activeField
        End Get
        Set
            Me.activeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property extension() As String
        Get
            Return Me.extensionField
        End Get
        Set
            Me.extensionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property width() As Integer
        Get
            Return Me.widthField
        End Get
        Set
            Me.widthField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property dpi() As Integer
        Get
            Return Me.dpiField
        End Get
        Set
            Me.dpiField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property black() As Boolean
        Get
            Return Me.blackField
        End Get
        Set
            Me.blackField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property height() As Integer
        Get
            Return Me.heightField
        End Get
        Set
            Me.heightField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class Target
    
    Private fixedField As TargetFixed
    
    Private currentField As TargetCurrent
    
    Private structuredField As TargetStructured
    
    Private filenameFromField As String
    
    '''<remarks/>
    Public Property Fixed() As TargetFixed
        Get
            Return Me.fixedField
        End Get
        Set
            Me.fixedField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Current() As TargetCurrent
        Get
            Return Me.currentField
        End Get
        Set
            Me.currentField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Structured() As TargetStructured
        Get
            Return Me.structuredField
        End Get
        Set
            Me.structuredField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property FilenameFrom() As String
        Get
            Return Me.filenameFromField
        End Get
        Set
            Me.filenameFromField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class TargetStructured
    
    Private targetrootField As String
    
    Private sourcerootField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property targetroot() As String
        Get
            Return Me.targetrootField
        End Get
        Set
            Me.targetrootField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property sourceroot() As String
        Get
            Return Me.sourcerootField
        End Get
        Set
            Me.sourcerootField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DraftOptions
    
    Private onlyIfUptodateField As Boolean
    
    Private blattField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property OnlyIfUptodate() As Boolean
        Get
            Return Me.onlyIfUptodateField
        End Get
        Set
            Me.onlyIfUptodateField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Blatt() As String
        Get
            Return Me.blattField
        End Get
        Set
            Me.blattField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class PrinterOutputAutoGenerate
    
    Private onCloseField As Boolean
    
    Private onSaveField As Boolean
    
    Private fFreleasedField As Boolean = false
    
    Private fFfixedField As Boolean = false
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property OnClose() As Boolean
        Get
            Return Me.onCloseField
        End Get
        Set
            Me.onCloseField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property OnSave() As Boolean
        Get
            Return Me.onSaveField
        End Get
        Set
            Me.onSaveField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute(),  _
     System.ComponentModel.DefaultValueAttribute(false)>  _
    Public Property FFreleased() As Boolean
        Get
            Return Me.fFreleasedField
        End Get
        Set
            Me.fFreleasedField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute(),  _
     System.ComponentModel.DefaultValueAttribute(false)>  _
    Public Property FFfixed() As Boolean
        Get
            Return Me.fFfixedField
        End Get
        Set
            Me.fFfixedField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class SaveAsPictureDraft
    
    Private targetField As Target
    
    Private draftOptionsField As DraftOptions
    
    Private autoGenerateField As PrinterOutputAutoGenerate
    
    Private identField As String
    
    Private activeField As Boolean
    
    Private extensionField As String
    
    Private formatField As FormatEnum = FormatEnum.SE
    
    Private dpiField As Integer
    
    Private blackField As Boolean
    
    '''<remarks/>
    Public Property Target() As Target
        Get
            Return Me.targetField
        End Get
        Set
            Me.targetField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DraftOptions() As DraftOptions
        Get
            Return Me.draftOptionsField
        End Get
        Set
            Me.draftOptionsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AutoGenerate() As PrinterOutputAutoGenerate
        Get
            Return Me.autoGenerateField
        End Get
        Set
            Me.autoGenerateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Ident() As String
        Get
            Return Me.identField
        End Get
        Set
            Me.identField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Active() As Boolean
        Get
            Return Me.activeField
        End Get
        Set
            Me.activeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property extension() As String
        Get
            Return Me.extensionField
        End Get
        Set
            Me.extensionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute(),  _
     System.ComponentModel.DefaultValueAttribute(0)>  _
    Public Property format() As FormatEnum
        Get
            Return Me.formatField
        End Get
        Set
            Me.formatField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property dpi() As Integer
        Get
            Return Me.dpiField
        End Get
        Set
            Me.dpiField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property black() As Boolean
        Get
            Return Me.blackField
        End Get
        Set
            Me.blackField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class ExportOutput
    
    Private targetField As Target
    
    Private draftOptionsField As DraftOptions
    
    Private autoGenerateField As PrinterOutputAutoGenerate
    
    Private identField As String
    
    Private activeField As Boolean
    
    Private extensionField As String
    
    '''<remarks/>
    Public Property Target() As Target
        Get
            Return Me.targetField
        End Get
        Set
            Me.targetField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DraftOptions() As DraftOptions
        Get
            Return Me.draftOptionsField
        End Get
        Set
            Me.draftOptionsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AutoGenerate() As PrinterOutputAutoGenerate
        Get
            Return Me.autoGenerateField
        End Get
        Set
            Me.autoGenerateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Ident() As String
        Get
            Return Me.identField
        End Get
        Set
            Me.identField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Active() As Boolean
        Get
            Return Me.activeField
        End Get
        Set
            Me.activeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property extension() As String
        Get
            Return Me.extensionField
        End Get
        Set
            Me.extensionField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class PrinterOutput
    
    Private targetField As Target
    
    Private draftOptionsField As DraftOptions
    
    Private autoGenerateField As PrinterOutputAutoGenerate
    
    Private identField As String
    
    Private activeField As Boolean
    
    Private formatField As FormatEnum = FormatEnum.SE
    
    Private extensionField As String
    
    Private printernameField As String
    
    Private blackField As Boolean
    
    '''<remarks/>
    Public Property Target() As Target
        Get
            Return Me.targetField
        End Get
        Set
            Me.targetField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DraftOptions() As DraftOptions
        Get
            Return Me.draftOptionsField
        End Get
        Set
            Me.draftOptionsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AutoGenerate() As PrinterOutputAutoGenerate
        Get
            Return Me.autoGenerateField
        End Get
        Set
            Me.autoGenerateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Ident() As String
        Get
            Return Me.identField
        End Get
        Set
            Me.identField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Active() As Boolean
        Get
            Return Me.activeField
        End Get
        Set
            Me.activeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute(),  _
     System.ComponentModel.DefaultValueAttribute(0)>  _
    Public Property format() As FormatEnum
        Get
            Return Me.formatField
        End Get
        Set
            Me.formatField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property extension() As String
        Get
            Return Me.extensionField
        End Get
        Set
            Me.extensionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property printername() As String
        Get
            Return Me.printernameField
        End Get
        Set
            Me.printernameField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property black() As Boolean
        Get
            Return Me.blackField
        End Get
        Set
            Me.blackField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigDraft
    
    Private printerField() As PrinterOutput
    
    Private exportField() As ExportOutput
    
    Private saveAsPictureField() As SaveAsPictureDraft
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Printer")>  _
    Public Property Printer() As PrinterOutput()
        Get
            Return Me.printerField
        End Get
        Set
            Me.printerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Export")>  _
    Public Property Export() As ExportOutput()
        Get
            Return Me.exportField
        End Get
        Set
            Me.exportField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("SaveAsPicture")>  _
    Public Property SaveAsPicture() As SaveAsPictureDraft()
        Get
            Return Me.saveAsPictureField
        End Get
        Set
            Me.saveAsPictureField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigPart
    
    Private printerField() As PrinterOutput
    
    Private exportField() As ExportOutput
    
    Private saveAsPictureField() As SaveAsPicturePart
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Printer")>  _
    Public Property Printer() As PrinterOutput()
        Get
            Return Me.printerField
        End Get
        Set
            Me.printerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Export")>  _
    Public Property Export() As ExportOutput()
        Get
            Return Me.exportField
        End Get
        Set
            Me.exportField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("SaveAsPicture")>  _
    Public Property SaveAsPicture() As SaveAsPicturePart()
        Get
            Return Me.saveAsPictureField
        End Get
        Set
            Me.saveAsPictureField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigAssembly
    
    Private printerField() As PrinterOutput
    
    Private exportField() As ExportOutput
    
    Private saveAsPictureField() As SaveAsPicturePart
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Printer")>  _
    Public Property Printer() As PrinterOutput()
        Get
            Return Me.printerField
        End Get
        Set
            Me.printerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Export")>  _
    Public Property Export() As ExportOutput()
        Get
            Return Me.exportField
        End Get
        Set
            Me.exportField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("SaveAsPicture")>  _
    Public Property SaveAsPicture() As SaveAsPicturePart()
        Get
            Return Me.saveAsPictureField
        End Get
        Set
            Me.saveAsPictureField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigWeldment
    
    Private printerField() As PrinterOutput
    
    Private exportField() As ExportOutput
    
    Private saveAsPictureField() As SaveAsPicturePart
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Printer")>  _
    Public Property Printer() As PrinterOutput()
        Get
            Return Me.printerField
        End Get
        Set
            Me.printerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Export")>  _
    Public Property Export() As ExportOutput()
        Get
            Return Me.exportField
        End Get
        Set
            Me.exportField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("SaveAsPicture")>  _
    Public Property SaveAsPicture() As SaveAsPicturePart()
        Get
            Return Me.saveAsPictureField
        End Get
        Set
            Me.saveAsPictureField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://tempuri.org/GlobalConfig.xsd")>  _
Partial Public Class DEinSEGlobalConfigSheetmetal
    
    Private printerField() As PrinterOutput
    
    Private exportField() As ExportOutput
    
    Private saveAsPictureField() As SaveAsPicturePart
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Printer")>  _
    Public Property Printer() As PrinterOutput()
        Get
            Return Me.printerField
        End Get
        Set
            Me.printerField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Export")>  _
    Public Property Export() As ExportOutput()
        Get
            Return Me.exportField
        End Get
        Set
            Me.exportField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("SaveAsPicture")>  _
    Public Property SaveAsPicture() As SaveAsPicturePart()
        Get
            Return Me.saveAsPictureField
        End Get
        Set
            Me.saveAsPictureField = value
        End Set
    End Property
End Class

End Namespace
