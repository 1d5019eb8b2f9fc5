Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module AppResources
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("apkOrganize.Resources", GetType(AppResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
    '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
    '''</summary>
    Friend ReadOnly Property AdbBinary() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("ADB", resourceCulture)
            Return CType(obj,Byte())
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
    '''</summary>
    Friend ReadOnly Property ApkOrganizeBytes() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("APKOrganize", resourceCulture)
            Return CType(obj,Byte())
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die ChangeLog ähnelt.
    '''</summary>
    Friend ReadOnly Property ChangeLog() As String
        Get
            Return ResourceManager.GetString("ChangeLog", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property JalranoImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Jalrano", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property ConnectingImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Connecting", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die DotNedZip ähnelt.
    '''</summary>
    Friend ReadOnly Property DotNetZipNotice() As String
        Get
            Return ResourceManager.GetString("DotNedZip", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property DscPhoto() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("DSC02124", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property EmptyImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("empty", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property FacebookIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("facebook", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
    '''</summary>
    Friend ReadOnly Property FixPermissionsScript() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("fix_permissions", resourceCulture)
            Return CType(obj,Byte())
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GooglePlusIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("googleplus", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die Help ähnelt.
    '''</summary>
    Friend ReadOnly Property Help() As String
        Get
            Return ResourceManager.GetString("Help", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property icon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("icon", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property AuthorImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Prirorio", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
    '''</summary>
    Friend ReadOnly Property LanguagesData() As Byte()
        Get
            Dim obj As Object = ResourceManager.GetObject("Languages", resourceCulture)
            Return CType(obj,Byte())
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Zeichenfolge, die NUnrar ähnelt.
    '''</summary>
    Friend ReadOnly Property UnrarNotice() As String
        Get
            Return ResourceManager.GetString("NUnrar", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property PhotoImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("photo", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property TickImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("tick", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property TwitterIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("twitter", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property WarningIcon() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("warning", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Module
