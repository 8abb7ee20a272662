Namespace My.Resources

    'A strongly-typed resource module, for looking up the resources in Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        'Returns the cached ResourceManager instance used by this module.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("vihidi.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        'Overrides the current thread's CurrentUICulture property for all lookups by this module.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        'Looks up a resource of type System.Drawing.Icon.
        Friend ReadOnly Property vihidi() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("vihidi", resourceCulture)
                Return CType(obj, Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
