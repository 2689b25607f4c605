Namespace My.Resources

    'A strongly-typed resource class, for looking up localized strings, etc.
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalneTor.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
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

        Friend ReadOnly Property bannerjp() As System.Drawing.Bitmap
            Get
            Dim obj As Object = ResourceManager.GetObject("bannerjp", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property db() As Byte()
            Get
            Dim obj As Object = ResourceManager.GetObject("db", resourceCulture)
            Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property dblisensi() As String
            Get
            Return ResourceManager.GetString("dblisensi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbsetting() As String
            Get
            Return ResourceManager.GetString("dbsetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dbutama() As String
            Get
            Return ResourceManager.GetString("dbutama", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property install() As String
            Get
            Return ResourceManager.GetString("install", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property my() As String
            Get
            Return ResourceManager.GetString("my", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property remove() As String
            Get
            Return ResourceManager.GetString("remove", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property start() As System.Drawing.Bitmap
            Get
            Dim obj As Object = ResourceManager.GetObject("start", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tblevel() As String
            Get
            Return ResourceManager.GetString("tblevel", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
