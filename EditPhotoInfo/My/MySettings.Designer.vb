Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.7.0.0"),  _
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
        Public Property WorkingDir() As String
            Get
                Return CType(Me("WorkingDir"),String)
            End Get
            Set
                Me("WorkingDir") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FullScreen() As Boolean
            Get
                Return CType(Me("FullScreen"),Boolean)
            End Get
            Set
                Me("FullScreen") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowExifData() As Boolean
            Get
                Return CType(Me("ShowExifData"),Boolean)
            End Get
            Set
                Me("ShowExifData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HideButtons() As Boolean
            Get
                Return CType(Me("HideButtons"),Boolean)
            End Get
            Set
                Me("HideButtons") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UseFullHeight() As Boolean
            Get
                Return CType(Me("UseFullHeight"),Boolean)
            End Get
            Set
                Me("UseFullHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("960")>  _
        Public Property FormWidth() As Integer
            Get
                Return CType(Me("FormWidth"),Integer)
            End Get
            Set
                Me("FormWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("800")>  _
        Public Property FormHeight() As Integer
            Get
                Return CType(Me("FormHeight"),Integer)
            End Get
            Set
                Me("FormHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FormIsMaximized() As Boolean
            Get
                Return CType(Me("FormIsMaximized"),Boolean)
            End Get
            Set
                Me("FormIsMaximized") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("800")>  _
        Public Property HelpFormWidth() As Integer
            Get
                Return CType(Me("HelpFormWidth"),Integer)
            End Get
            Set
                Me("HelpFormWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property HelpFormHeight() As Integer
            Get
                Return CType(Me("HelpFormHeight"),Integer)
            End Get
            Set
                Me("HelpFormHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HelpFormIsMaximized() As Boolean
            Get
                Return CType(Me("HelpFormIsMaximized"),Boolean)
            End Get
            Set
                Me("HelpFormIsMaximized") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("*.jpg")>  _
        Public Property FileMask() As String
            Get
                Return CType(Me("FileMask"),String)
            End Get
            Set
                Me("FileMask") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property SplitterDistance() As Integer
            Get
                Return CType(Me("SplitterDistance"),Integer)
            End Get
            Set
                Me("SplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Niet_gebruikt")>  _
        Public Property SubFolder() As String
            Get
                Return CType(Me("SubFolder"),String)
            End Get
            Set
                Me("SubFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property InitNr() As Integer
            Get
                Return CType(Me("InitNr"),Integer)
            End Get
            Set
                Me("InitNr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseSubfolder() As Boolean
            Get
                Return CType(Me("UseSubfolder"),Boolean)
            End Get
            Set
                Me("UseSubfolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DstFolder() As String
            Get
                Return CType(Me("DstFolder"),String)
            End Get
            Set
                Me("DstFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChangeFileDate() As Boolean
            Get
                Return CType(Me("ChangeFileDate"),Boolean)
            End Get
            Set
                Me("ChangeFileDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AddToFileName() As Integer
            Get
                Return CType(Me("AddToFileName"),Integer)
            End Get
            Set
                Me("AddToFileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RaiseInitNr() As Boolean
            Get
                Return CType(Me("RaiseInitNr"),Boolean)
            End Get
            Set
                Me("RaiseInitNr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PreFix() As String
            Get
                Return CType(Me("PreFix"),String)
            End Get
            Set
                Me("PreFix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PostFix() As String
            Get
                Return CType(Me("PostFix"),String)
            End Get
            Set
                Me("PostFix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property WhereToAdd() As Integer
            Get
                Return CType(Me("WhereToAdd"),Integer)
            End Get
            Set
                Me("WhereToAdd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OLYMPUS DIGITAL CAMERA")>  _
        Public Property UnwantedDescr() As String
            Get
                Return CType(Me("UnwantedDescr"),String)
            End Get
            Set
                Me("UnwantedDescr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Copyright ©  2018 Naam_van_de_fotograaf")>  _
        Public Property Copyright() As String
            Get
                Return CType(Me("Copyright"),String)
            End Get
            Set
                Me("Copyright") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Naam_van_de_fotograaf")>  _
        Public Property Author() As String
            Get
                Return CType(Me("Author"),String)
            End Get
            Set
                Me("Author") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RemoveUnwantedText() As Boolean
            Get
                Return CType(Me("RemoveUnwantedText"),Boolean)
            End Get
            Set
                Me("RemoveUnwantedText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChangeCopyright() As Boolean
            Get
                Return CType(Me("ChangeCopyright"),Boolean)
            End Get
            Set
                Me("ChangeCopyright") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ChangeAuthor() As Boolean
            Get
                Return CType(Me("ChangeAuthor"),Boolean)
            End Get
            Set
                Me("ChangeAuthor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("768")>  _
        Public Property PanHeight() As Integer
            Get
                Return CType(Me("PanHeight"),Integer)
            End Get
            Set
                Me("PanHeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property PanQuality() As Integer
            Get
                Return CType(Me("PanQuality"),Integer)
            End Get
            Set
                Me("PanQuality") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PanScriptURL() As String
            Get
                Return CType(Me("PanScriptURL"),String)
            End Get
            Set
                Me("PanScriptURL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PanUseScriptURL() As Boolean
            Get
                Return CType(Me("PanUseScriptURL"),Boolean)
            End Get
            Set
                Me("PanUseScriptURL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PanGoogleLink() As Boolean
            Get
                Return CType(Me("PanGoogleLink"),Boolean)
            End Get
            Set
                Me("PanGoogleLink") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PanShowInBrowser() As Boolean
            Get
                Return CType(Me("PanShowInBrowser"),Boolean)
            End Get
            Set
                Me("PanShowInBrowser") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AlbumFolder() As String
            Get
                Return CType(Me("AlbumFolder"),String)
            End Get
            Set
                Me("AlbumFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property GpxFilePath() As String
            Get
                Return CType(Me("GpxFilePath"),String)
            End Get
            Set
                Me("GpxFilePath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property GpsOffset() As Integer
            Get
                Return CType(Me("GpsOffset"),Integer)
            End Get
            Set
                Me("GpsOffset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CmdLineArg() As String
            Get
                Return CType(Me("CmdLineArg"),String)
            End Get
            Set
                Me("CmdLineArg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastLogFile() As String
            Get
                Return CType(Me("LastLogFile"),String)
            End Get
            Set
                Me("LastLogFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property WpImgWidthStr() As String
            Get
                Return CType(Me("WpImgWidthStr"),String)
            End Get
            Set
                Me("WpImgWidthStr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LowcaseFileExt() As Boolean
            Get
                Return CType(Me("LowcaseFileExt"),Boolean)
            End Get
            Set
                Me("LowcaseFileExt") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SiteMap() As String
            Get
                Return CType(Me("SiteMap"),String)
            End Get
            Set
                Me("SiteMap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photosite.example")>  _
        Public Property SiteURL() As String
            Get
                Return CType(Me("SiteURL"),String)
            End Get
            Set
                Me("SiteURL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseServer() As Boolean
            Get
                Return CType(Me("UseServer"),Boolean)
            End Get
            Set
                Me("UseServer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GoogleEarthWaypoints() As Boolean
            Get
                Return CType(Me("GoogleEarthWaypoints"),Boolean)
            End Get
            Set
                Me("GoogleEarthWaypoints") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("../res")>  _
        Public Property resPath() As String
            Get
                Return CType(Me("resPath"),String)
            End Get
            Set
                Me("resPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("h")>  _
        Public Property mapType() As Char
            Get
                Return CType(Me("mapType"),Char)
            End Get
            Set
                Me("mapType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PictLink() As Boolean
            Get
                Return CType(Me("PictLink"),Boolean)
            End Get
            Set
                Me("PictLink") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseLinkText() As Boolean
            Get
                Return CType(Me("UseLinkText"),Boolean)
            End Get
            Set
                Me("UseLinkText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Klik hier voor de grotere foto")>  _
        Public Property LinkText() As String
            Get
                Return CType(Me("LinkText"),String)
            End Get
            Set
                Me("LinkText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IndexFolder() As String
            Get
                Return CType(Me("IndexFolder"),String)
            End Get
            Set
                Me("IndexFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastVersionNr() As String
            Get
                Return CType(Me("LastVersionNr"),String)
            End Get
            Set
                Me("LastVersionNr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NoPanWebPage() As Boolean
            Get
                Return CType(Me("NoPanWebPage"),Boolean)
            End Get
            Set
                Me("NoPanWebPage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property kRenameCorrespondingFiles() As Boolean
            Get
                Return CType(Me("kRenameCorrespondingFiles"),Boolean)
            End Get
            Set
                Me("kRenameCorrespondingFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SaveConvImgFolder() As String
            Get
                Return CType(Me("SaveConvImgFolder"),String)
            End Get
            Set
                Me("SaveConvImgFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property QualityConvImg() As Integer
            Get
                Return CType(Me("QualityConvImg"),Integer)
            End Get
            Set
                Me("QualityConvImg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property PercConvImg() As Integer
            Get
                Return CType(Me("PercConvImg"),Integer)
            End Get
            Set
                Me("PercConvImg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property APIkey() As String
            Get
                Return CType(Me("APIkey"),String)
            End Get
            Set
                Me("APIkey") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property GoogleMapType() As Integer
            Get
                Return CType(Me("GoogleMapType"),Integer)
            End Get
            Set
                Me("GoogleMapType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MakeGoogleMapPage() As Boolean
            Get
                Return CType(Me("MakeGoogleMapPage"),Boolean)
            End Get
            Set
                Me("MakeGoogleMapPage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BackCloseWindow() As Boolean
            Get
                Return CType(Me("BackCloseWindow"),Boolean)
            End Get
            Set
                Me("BackCloseWindow") = value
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
        Friend ReadOnly Property Settings() As Global.EditPhotoInfo.My.MySettings
            Get
                Return Global.EditPhotoInfo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
