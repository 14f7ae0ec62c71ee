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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("IxvoNia.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property _1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_14", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_19", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_22", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _33() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_33", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_40", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_42", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _52() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_52", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _54() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_54", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _57() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_57", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _58() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_58", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _63() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_63", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _66() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_66", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_72", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _81() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_81", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _84() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_84", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _91() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_91", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property compass() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("compass", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FileMask() As String
            Get
                Return ResourceManager.GetString("FileMask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoText1() As String
            Get
                Return ResourceManager.GetString("InfoText1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoText2() As String
            Get
                Return ResourceManager.GetString("InfoText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoText3() As String
            Get
                Return ResourceManager.GetString("InfoText3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InfoText4() As String
            Get
                Return ResourceManager.GetString("InfoText4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1001() As String
            Get
                Return ResourceManager.GetString("Message1001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1003() As String
            Get
                Return ResourceManager.GetString("Message1003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1004() As String
            Get
                Return ResourceManager.GetString("Message1004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1005() As String
            Get
                Return ResourceManager.GetString("Message1005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1006() As String
            Get
                Return ResourceManager.GetString("Message1006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1007() As String
            Get
                Return ResourceManager.GetString("Message1007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1008() As String
            Get
                Return ResourceManager.GetString("Message1008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1009() As String
            Get
                Return ResourceManager.GetString("Message1009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1010() As String
            Get
                Return ResourceManager.GetString("Message1010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1011() As String
            Get
                Return ResourceManager.GetString("Message1011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1012() As String
            Get
                Return ResourceManager.GetString("Message1012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1013() As String
            Get
                Return ResourceManager.GetString("Message1013", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1014() As String
            Get
                Return ResourceManager.GetString("Message1014", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1015() As String
            Get
                Return ResourceManager.GetString("Message1015", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1016() As String
            Get
                Return ResourceManager.GetString("Message1016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1017() As String
            Get
                Return ResourceManager.GetString("Message1017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1018() As String
            Get
                Return ResourceManager.GetString("Message1018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1019() As String
            Get
                Return ResourceManager.GetString("Message1019", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1020() As String
            Get
                Return ResourceManager.GetString("Message1020", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1021() As String
            Get
                Return ResourceManager.GetString("Message1021", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1022() As String
            Get
                Return ResourceManager.GetString("Message1022", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1023() As String
            Get
                Return ResourceManager.GetString("Message1023", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1024() As String
            Get
                Return ResourceManager.GetString("Message1024", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1025() As String
            Get
                Return ResourceManager.GetString("Message1025", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1026() As String
            Get
                Return ResourceManager.GetString("Message1026", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1027() As String
            Get
                Return ResourceManager.GetString("Message1027", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1028() As String
            Get
                Return ResourceManager.GetString("Message1028", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1029() As String
            Get
                Return ResourceManager.GetString("Message1029", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1030() As String
            Get
                Return ResourceManager.GetString("Message1030", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1031() As String
            Get
                Return ResourceManager.GetString("Message1031", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1032() As String
            Get
                Return ResourceManager.GetString("Message1032", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1033() As String
            Get
                Return ResourceManager.GetString("Message1033", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1034() As String
            Get
                Return ResourceManager.GetString("Message1034", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1035() As String
            Get
                Return ResourceManager.GetString("Message1035", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1036() As String
            Get
                Return ResourceManager.GetString("Message1036", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1037() As String
            Get
                Return ResourceManager.GetString("Message1037", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1038() As String
            Get
                Return ResourceManager.GetString("Message1038", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1040() As String
            Get
                Return ResourceManager.GetString("Message1040", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1041() As String
            Get
                Return ResourceManager.GetString("Message1041", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1042() As String
            Get
                Return ResourceManager.GetString("Message1042", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1043() As String
            Get
                Return ResourceManager.GetString("Message1043", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1044() As String
            Get
                Return ResourceManager.GetString("Message1044", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1045() As String
            Get
                Return ResourceManager.GetString("Message1045", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1046() As String
            Get
                Return ResourceManager.GetString("Message1046", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message1047() As String
            Get
                Return ResourceManager.GetString("Message1047", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Red_BG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Red_BG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property resize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("resize", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property texticon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("texticon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
