Namespace My.Resources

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("lanrinia.Resources", GetType(Resources).Assembly)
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

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口中间_员工() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口中间_员工", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口右边_基础资料() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口右边_基础资料", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口右边_报表() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口右边_报表", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_其它业务() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_其它业务", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_员工计件() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_员工计件", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_商品销售() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_商品销售", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_常见业务() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_常见业务", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_库存管理() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_库存管理", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_生产管理() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_生产管理", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_系统工具() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_系统工具", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_退出() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_退出", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 主窗口左边_采购进货() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("主窗口左边_采购进货", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 仓库登录图片() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("仓库登录图片", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 左边功能按钮_选中() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("左边功能按钮_选中", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 底框_ck_上面部分() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("底框_ck_上面部分", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 底框_左边_放按钮() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("底框_左边_放按钮", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 放大镜() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("放大镜", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 文件夹() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("文件夹", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 电脑图标() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("电脑图标", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 问号() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("问号", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
