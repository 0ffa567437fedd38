Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GARVOLIA.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property About() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("About", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property ZENVIREL408_main() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ZENVIREL408_main", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Background_for_software() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Background_for_software", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Example() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Example", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Example_HOD_Input() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Example_HOD_Input", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Example_Weather_Input() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Example_Weather_Input", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frequency_model_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frequency_model_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property HelpFile() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpFile", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Lateral_Prob_Distr_Model() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Lateral_Prob_Distr_Model", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Location_Prob_Model_Figure() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Location_Prob_Model_Figure", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LocationModelEquation_x() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LocationModelEquation_x", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LocationModelEquation_y() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LocationModelEquation_y", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Longitudinal_Prob_Distr_Model_VO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Longitudinal_Prob_Distr_Model_VO", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property RSA_15_OR() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("RSA_15_OR", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property RSA_15_US() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("RSA_15_US", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property RSA_33_OR() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("RSA_33_OR", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property RSA_33_US() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("RSA_33_US", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Side_RSA_15_33() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Side_RSA_15_33", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___Airport_Output() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___Airport_Output", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___HOD_Input_file() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___HOD_Input_file", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___RSA_Drawing() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___RSA_Drawing", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___RSA_Project_database() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___RSA_Project_database", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___RSA_Side_Drawing() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___RSA_Side_Drawing", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___RWY_Output() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___RWY_Output", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___Simplified_Analysis() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___Simplified_Analysis", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Template___Weather_Input_file() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Template___Weather_Input_file", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
    End Module
End Namespace
