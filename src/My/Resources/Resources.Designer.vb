Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalvaTia.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Archivoa1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Archivoa1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Archivoa2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Archivoa2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Archivoa3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Archivoa3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Archivoa31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Archivoa31", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Archivoa4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Archivoa4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Ayuda3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ayuda3a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Bordado2a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bordado2a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Conejo16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Conejo16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Conejo20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Conejo20", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Conejo30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Conejo30", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Conejo80() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Conejo80", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Fondoa1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fondoa1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Fondoa2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fondoa2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Gaurdar1a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gaurdar1a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property hilo1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hilo1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property hilo2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hilo2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property lupa1a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lupa1a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property nada() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nada", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Patron3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Patron3a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property pres3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pres3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property punto10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("punto10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property punto11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("punto11", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property tampunto() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tampunto", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property Tela() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tela", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        ''' </summary>
        Friend ReadOnly Property tela1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tela1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
