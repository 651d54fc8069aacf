Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BelbeTia.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property _1_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _10_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_10_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _12V_OVP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12V_OVP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_2_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_3_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_4_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _5_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_5_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _6_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_6_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _7_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_7_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _8_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_8_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _9_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_9_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Add", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AddDevice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddDevice", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowDown", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowUp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ArrowUp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ATA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ATA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ATAUC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ATAUC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AutoPopulate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AutoPopulate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MivolinAllButTelemetry() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MivolinAllButTelemetry", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MivolinNoProtection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MivolinNoProtection", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MivolinProtectConfiguration() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MivolinProtectConfiguration", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MivolinReadProtectAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MivolinReadProtectAll", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MivolinWriteProtectAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MivolinWriteProtectAll", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoardStatusA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoardStatusA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoardStatusArrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoardStatusArrow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoardStatusB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoardStatusB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoardStatusUnsupportedA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoardStatusUnsupportedA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BoardStatusUnsupportedB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BoardStatusUnsupportedB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cap22uF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cap22uF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cap47uF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cap47uF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckI2C() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckI2C", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClearAlarm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ClearAlarm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Close", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Close_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Collapse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Collapse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ColorChooser() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ColorChooser", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ComancheAllButTelemetry() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComancheAllButTelemetry", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ComancheAllButTelemetry2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComancheAllButTelemetry2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ComancheNoProtection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComancheNoProtection", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ComancheProtectConfiguration() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComancheProtectConfiguration", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ComancheReadProtectAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComancheReadProtectAll", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Comparison() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Comparison", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataLogger() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DataLogger", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DE_ATL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DE_ATL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DE_TriState() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DE_TriState", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DesignSchematics_L1L2VS0p5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DesignSchematics_L1L2VS0p5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DesignSchematics_L1L2VS1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DesignSchematics_L1L2VS1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DesignSchematics_L1VS0p5_L2VS1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DesignSchematics_L1VS0p5_L2VS1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DesignSchematics_L1VS1_L2VS0p5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DesignSchematics_L1VS1_L2VS0p5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Device() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Device", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Diode_Emulation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Diode_Emulation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DualVinA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DualVinA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DualVinB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DualVinB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DVID() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DVID", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Expand() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Expand", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ExpandCollapse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExpandCollapse", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Family() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Family", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FixedOVPThr() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FixedOVPThr", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("folder", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ForcedFixedOVP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ForcedFixedOVP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HelpFileIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HelpFileIcon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property I2C_Ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("I2C_Ok", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property I2C_PMB_OK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("I2C_PMB_OK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property I2C_PMB_OK1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("I2C_PMB_OK1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i2cBus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2cBus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property InformationSign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InformationSign", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IR_DPDC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IR_DPDC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Isense() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Isense", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Isense2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Isense2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IsenseAcadiaSeriesRsens() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IsenseAcadiaSeriesRsens", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Katahdin_Protection_All() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Katahdin_Protection_All", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Katahdin_Protection_Configuration() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Katahdin_Protection_Configuration", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Katahdin_Protection_No() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Katahdin_Protection_No", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Katahdin_Protection_Telemetry() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Katahdin_Protection_Telemetry", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LinearFormat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LinearFormat", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Load_Model() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Load_Model", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Loadline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Loadline", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Loadline_NTC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Loadline_NTC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoadModel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadModel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LoopStatus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoopStatus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LucasNoProtection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LucasNoProtection", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LucasProtectAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LucasProtectAll", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LucasProtectAllButTelemetry() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LucasProtectAllButTelemetry", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LucasProtectConfig() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LucasProtectConfig", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Meter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Meter", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MeterRound() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MeterRound", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MicFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MicFile", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mode() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Mode", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveDwon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveDwon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MoveUp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MoveUp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Negative_Current() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Negative_Current", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NewDesign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NewDesign", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NextSquare_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NextSquare_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NO_CONNECTION() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NO_CONNECTION", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OCP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OCP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OCPAcadia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OCPAcadia", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Offset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Offset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ok", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ok_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ok_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OpenFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenFile", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OTP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OTP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OTP_PMBus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OTP_PMBus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OVP_GT_1V() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OVP_GT_1V", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OVP_LT_1V() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OVP_LT_1V", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PMB_OK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PMB_OK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PMBus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PMBus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PMBusStatus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PMBusStatus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Power_State() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Power_State", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Power_State_03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Power_State_03", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PowerOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PowerOff", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PowerOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PowerOn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PowerSaving() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PowerSaving", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PreviousSquare_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PreviousSquare_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProgramDevice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProgramDevice", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProgramMTP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProgramMTP", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Protection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Protection", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PWM() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PWM", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rds_On() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rds_On", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RdsOnIsen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RdsOnIsen2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RdsOnIsenAcadia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RdsOnIsenAcadia", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RdsOnIsenComanche() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RdsOnIsenComanche", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReadAllRegisters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReadAllRegisters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReadDeviceRegisters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReadDeviceRegisters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReadRegister() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReadRegister", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RedundantSettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RedundantSettings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RegisterMap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RegisterMap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Resistor_Address_Offset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Resistor_Address_Offset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaddlebackPowerState() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaddlebackPowerState", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SalemNoProtection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SalemNoProtection", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SalemProtectAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SalemProtectAll", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SalemProtectAllButTelemetry() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SalemProtectAllButTelemetry", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SalemProtectConfig() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SalemProtectConfig", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveAs", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sequencing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sequencing", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SingleVin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SingleVin", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SlewRate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlewRate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Status3Items() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status3Items", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Status4Items() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Status4Items", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusCommon2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatusCommon2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusCommon3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatusCommon3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusCommon4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatusCommon4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StatusCommon5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatusCommon5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_1_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_1_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_10_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_10_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_11_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_11_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_12_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_12_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_13_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_13_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_14_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_14_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_15_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_15_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_16_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_16_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_2_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_2_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_3_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_3_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_4_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_4_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_5_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_5_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_6_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_6_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_7_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_7_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_8_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_8_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sugarloaf_9_Phase() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sugarloaf_9_Phase", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property System() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("System", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SystemStatus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SystemStatus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TOUT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOUT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TsensAcadia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TsensAcadia", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Tuning() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tuning", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Upgrade() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Upgrade", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property USB_Green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("USB_Green", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property USB_Red() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("USB_Red", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UT_ATB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UT_ATB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UT_DTB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UT_DTB", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTcheck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTcheck", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTcomparison() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTcomparison", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTdatamonitor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTdatamonitor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTdownload() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTdownload", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTProgrammer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTProgrammer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTPVID() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTPVID", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTripple() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTripple", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTthermal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTthermal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UTtob() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UTtob", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UVP_black() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UVP_black", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UVP_DVID() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UVP_DVID", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UVP_Fixed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UVP_Fixed", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UVP_Load() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UVP_Load", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VauxAcadiaR2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VauxAcadiaR2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VauxChart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VauxChart", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VauxChartLucas() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VauxChartLucas", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VauxSen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VauxSen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property VinResistor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VinResistor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Vout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vout", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WhiteBlue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WhiteBlue", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WhiteGray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WhiteGray", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WhiteGreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WhiteGreen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WhiteRed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WhiteRed", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WhiteYellow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WhiteYellow", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WriteDeviceRegisters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WriteDeviceRegisters", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
