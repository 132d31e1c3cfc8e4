Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc. Every image is a
    '''  blank placeholder (My/Blank.png) until the program's own art is added.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("EditPhotoInfo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property About() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("About", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Browse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Browse", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Execute() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Execute", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Initial() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Initial", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Move() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Move", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenFile", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Options() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Options", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PSE() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PSE", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Previous() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Previous", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotateL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RotateL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotateR() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RotateR", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StopAction() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("StopAction", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TRASH() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TRASH", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ViewerLarge() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ViewerLarge", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property view_map() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("view_map", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
