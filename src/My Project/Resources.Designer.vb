Namespace My.Resources

    ''' <summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Fenestration__Ed2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized resource of type System.Byte[].
        ''' </summary>
        Friend ReadOnly Property netDxf() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("netDxf", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized resource of type System.Byte[].
        ''' </summary>
        Friend ReadOnly Property XAFenestrations() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("XAFenestrations", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized resource of type System.Byte[].
        ''' </summary>
        Friend ReadOnly Property LT() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LT", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        ''' <summary>
        '''  Looks up a localized resource of type System.Byte[].
        ''' </summary>
        Friend ReadOnly Property Full() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Full", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
    End Module
End Namespace
