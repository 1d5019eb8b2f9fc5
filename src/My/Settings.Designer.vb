Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "12.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ADBpath() As String
            Get
                Return CType(Me("ADBpath"),String)
            End Get
            Set
                Me("ADBpath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ExceptionsPath() As String
            Get
                Return CType(Me("ExceptionsPath"),String)
            End Get
            Set
                Me("ExceptionsPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Patterns() As String
            Get
                Return CType(Me("Patterns"),String)
            End Get
            Set
                Me("Patterns") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DontUpdate() As String
            Get
                Return CType(Me("DontUpdate"),String)
            End Get
            Set
                Me("DontUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastMessage() As String
            Get
                Return CType(Me("LastMessage"),String)
            End Get
            Set
                Me("LastMessage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ChangeLog() As String
            Get
                Return CType(Me("ChangeLog"),String)
            End Get
            Set
                Me("ChangeLog") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DayMessage() As String
            Get
                Return CType(Me("DayMessage"),String)
            End Get
            Set
                Me("DayMessage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MonitoringDirectory() As String
            Get
                Return CType(Me("MonitoringDirectory"),String)
            End Get
            Set
                Me("MonitoringDirectory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Monitoring() As Boolean
            Get
                Return CType(Me("Monitoring"),Boolean)
            End Get
            Set
                Me("Monitoring") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MonitorPattern() As String
            Get
                Return CType(Me("MonitorPattern"),String)
            End Get
            Set
                Me("MonitorPattern") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Overwrite() As Boolean
            Get
                Return CType(Me("Overwrite"),Boolean)
            End Get
            Set
                Me("Overwrite") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BackupDirectory() As String
            Get
                Return CType(Me("BackupDirectory"),String)
            End Get
            Set
                Me("BackupDirectory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property adbWireless() As String
            Get
                Return CType(Me("adbWireless"),String)
            End Get
            Set
                Me("adbWireless") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoConnect() As Boolean
            Get
                Return CType(Me("AutoConnect"),Boolean)
            End Get
            Set
                Me("AutoConnect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HostName() As String
            Get
                Return CType(Me("HostName"),String)
            End Get
            Set
                Me("HostName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property CompareMethod() As Integer
            Get
                Return CType(Me("CompareMethod"),Integer)
            End Get
            Set
                Me("CompareMethod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property [ADBROOT]() As Boolean
            Get
                Return CType(Me("ADBROOT"),Boolean)
            End Get
            Set
                Me("ADBROOT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ManualList() As String
            Get
                Return CType(Me("ManualList"),String)
            End Get
            Set
                Me("ManualList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LastPattern() As Integer
            Get
                Return CType(Me("LastPattern"),Integer)
            End Get
            Set
                Me("LastPattern") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoManualU() As Boolean
            Get
                Return CType(Me("AutoManualU"),Boolean)
            End Get
            Set
                Me("AutoManualU") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoManualB() As Boolean
            Get
                Return CType(Me("AutoManualB"),Boolean)
            End Get
            Set
                Me("AutoManualB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("English")>  _
        Public Property Language() As String
            Get
                Return CType(Me("Language"),String)
            End Get
            Set
                Me("Language") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FileExist() As Integer
            Get
                Return CType(Me("FileExist"),Integer)
            End Get
            Set
                Me("FileExist") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CustomText() As String
            Get
                Return CType(Me("CustomText"),String)
            End Get
            Set
                Me("CustomText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RenameSub() As Boolean
            Get
                Return CType(Me("RenameSub"),Boolean)
            End Get
            Set
                Me("RenameSub") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property InstallSub() As Boolean
            Get
                Return CType(Me("InstallSub"),Boolean)
            End Get
            Set
                Me("InstallSub") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompareSub() As Boolean
            Get
                Return CType(Me("CompareSub"),Boolean)
            End Get
            Set
                Me("CompareSub") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FavoriteFolders() As String
            Get
                Return CType(Me("FavoriteFolders"),String)
            End Get
            Set
                Me("FavoriteFolders") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoLoadInfo() As Boolean
            Get
                Return CType(Me("AutoLoadInfo"),Boolean)
            End Get
            Set
                Me("AutoLoadInfo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MainDragDrop() As Integer
            Get
                Return CType(Me("MainDragDrop"),Integer)
            End Get
            Set
                Me("MainDragDrop") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ConfirmPer() As String
            Get
                Return CType(Me("ConfirmPer"),String)
            End Get
            Set
                Me("ConfirmPer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property WhiteList() As String
            Get
                Return CType(Me("WhiteList"),String)
            End Get
            Set
                Me("WhiteList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PerNums() As String
            Get
                Return CType(Me("PerNums"),String)
            End Get
            Set
                Me("PerNums") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property vversion() As Boolean
            Get
                Return CType(Me("vversion"),Boolean)
            End Get
            Set
                Me("vversion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SecurityCheck() As Boolean
            Get
                Return CType(Me("SecurityCheck"),Boolean)
            End Get
            Set
                Me("SecurityCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AutoLoadValue() As Integer
            Get
                Return CType(Me("AutoLoadValue"),Integer)
            End Get
            Set
                Me("AutoLoadValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MacAddress() As String
            Get
                Return CType(Me("MacAddress"),String)
            End Get
            Set
                Me("MacAddress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ConnectMode() As Integer
            Get
                Return CType(Me("ConnectMode"),Integer)
            End Get
            Set
                Me("ConnectMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Games|Arcade & Action|Brain & Puzzle|Cards & Casino|Casual|Live Wallpaper|Racing|Spo"& _ 
            "rts Games|Widgets|Applications|Books & Reference|Business|Comics|Communication|E"& _ 
            "ducation|Entertainment|Finance|Health & Fitness|Libraries & Demo|Lifestyle|Live "& _ 
            "Wallpaper|Media & Video|Medical|Music & Audio|News & Magazines|Personalization|P"& _ 
            "hotography|Productivity|Shopping|Social|Sports|Tools|Transportation|Travel & Loc"& _ 
            "al|Weather|Widgets")>  _
        Public Property CategoriesName() As String
            Get
                Return CType(Me("CategoriesName"),String)
            End Get
            Set
                Me("CategoriesName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MainAppCat() As Boolean
            Get
                Return CType(Me("MainAppCat"),Boolean)
            End Get
            Set
                Me("MainAppCat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SubAppCat() As Boolean
            Get
                Return CType(Me("SubAppCat"),Boolean)
            End Get
            Set
                Me("SubAppCat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MainGameCat() As Boolean
            Get
                Return CType(Me("MainGameCat"),Boolean)
            End Get
            Set
                Me("MainGameCat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SubGameCat() As Boolean
            Get
                Return CType(Me("SubGameCat"),Boolean)
            End Get
            Set
                Me("SubGameCat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("450x600")>  _
        Public Property FormSize() As String
            Get
                Return CType(Me("FormSize"),String)
            End Get
            Set
                Me("FormSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("_")>  _
        Public Property ReplaceSpaceWith() As String
            Get
                Return CType(Me("ReplaceSpaceWith"),String)
            End Get
            Set
                Me("ReplaceSpaceWith") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ReplaceSpace() As Boolean
            Get
                Return CType(Me("ReplaceSpace"),Boolean)
            End Get
            Set
                Me("ReplaceSpace") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoCheckCategory() As Boolean
            Get
                Return CType(Me("AutoCheckCategory"),Boolean)
            End Get
            Set
                Me("AutoCheckCategory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoScroll() As Boolean
            Get
                Return CType(Me("AutoScroll"),Boolean)
            End Get
            Set
                Me("AutoScroll") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastPath() As String
            Get
                Return CType(Me("LastPath"),String)
            End Get
            Set
                Me("LastPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoExtract() As Boolean
            Get
                Return CType(Me("AutoExtract"),Boolean)
            End Get
            Set
                Me("AutoExtract") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RemoveAfterExtract() As Boolean
            Get
                Return CType(Me("RemoveAfterExtract"),Boolean)
            End Get
            Set
                Me("RemoveAfterExtract") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OverwriteExtract() As Boolean
            Get
                Return CType(Me("OverwriteExtract"),Boolean)
            End Get
            Set
                Me("OverwriteExtract") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".img,.prop,.MF")>  _
        Public Property ZipExcludes() As String
            Get
                Return CType(Me("ZipExcludes"),String)
            End Get
            Set
                Me("ZipExcludes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ZipExcludeDirectory() As Boolean
            Get
                Return CType(Me("ZipExcludeDirectory"),Boolean)
            End Get
            Set
                Me("ZipExcludeDirectory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ExtractWithFolder() As Boolean
            Get
                Return CType(Me("ExtractWithFolder"),Boolean)
            End Get
            Set
                Me("ExtractWithFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ExcludeSize() As Integer
            Get
                Return CType(Me("ExcludeSize"),Integer)
            End Get
            Set
                Me("ExcludeSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RemoveStringVersion() As Boolean
            Get
                Return CType(Me("RemoveStringVersion"),Boolean)
            End Get
            Set
                Me("RemoveStringVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property ShowFinishMode() As Single
            Get
                Return CType(Me("ShowFinishMode"),Single)
            End Get
            Set
                Me("ShowFinishMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property NotifTime() As Integer
            Get
                Return CType(Me("NotifTime"),Integer)
            End Get
            Set
                Me("NotifTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("64, 64, 64")>  _
        Public Property NotifBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("NotifBackColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("NotifBackColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property NotifForeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("NotifForeColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("NotifForeColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property NotifOpacity() As Integer
            Get
                Return CType(Me("NotifOpacity"),Integer)
            End Get
            Set
                Me("NotifOpacity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("15")>  _
        Public Property NotifTextSize() As Single
            Get
                Return CType(Me("NotifTextSize"),Single)
            End Get
            Set
                Me("NotifTextSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowFinishFocus() As Boolean
            Get
                Return CType(Me("ShowFinishFocus"),Boolean)
            End Get
            Set
                Me("ShowFinishFocus") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Portable() As Boolean
            Get
                Return CType(Me("Portable"),Boolean)
            End Get
            Set
                Me("Portable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SkipLib() As Boolean
            Get
                Return CType(Me("SkipLib"),Boolean)
            End Get
            Set
                Me("SkipLib") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SkipCache() As Boolean
            Get
                Return CType(Me("SkipCache"),Boolean)
            End Get
            Set
                Me("SkipCache") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property InstallOnSD() As Boolean
            Get
                Return CType(Me("InstallOnSD"),Boolean)
            End Get
            Set
                Me("InstallOnSD") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ReInstall() As Boolean
            Get
                Return CType(Me("ReInstall"),Boolean)
            End Get
            Set
                Me("ReInstall") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FastPushNotif() As Boolean
            Get
                Return CType(Me("FastPushNotif"),Boolean)
            End Get
            Set
                Me("FastPushNotif") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showDeviceName() As Boolean
            Get
                Return CType(Me("showDeviceName"),Boolean)
            End Get
            Set
                Me("showDeviceName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property deviceName() As String
            Get
                Return CType(Me("deviceName"),String)
            End Get
            Set
                Me("deviceName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property onlySharedPreference() As Boolean
            Get
                Return CType(Me("onlySharedPreference"),Boolean)
            End Get
            Set
                Me("onlySharedPreference") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.ApkOrganize.My.MySettings
            Get
                Return Global.ApkOrganize.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
