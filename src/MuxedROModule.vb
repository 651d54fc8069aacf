''' <summary>
''' The muxed read-only fields the min/max decoder of UtilityModule names (DecodeMuxedRO,
''' GetMuxedROValue): each is a bit field (Offset, Length, counted from the left of the byte text)
''' of the byte at Address in DeviceClass.MuxedReadOnly. No file of the program gives the
''' addresses, offsets or lengths of these fields; every field is declared here at address 0,
''' offset 0, length 8, and the fields differ by Name.
''' </summary>
Public Module MuxedROModule

    ''' <summary>
    ''' A value type: assigning or reading one of these copies all four fields, so changing the copy
    ''' leaves the field it came from unchanged.
    ''' </summary>
    Public Structure stMuxedRO
        Dim Name As String
        Dim Address As Integer
        Dim Offset As Integer
        Dim Length As Integer

        ''' <summary>
        ''' The parameters share their names with the fields, and Visual Basic ignores case, so each
        ''' Me. is what makes the assignment reach the field; without it each line would assign the
        ''' parameter to itself.
        ''' </summary>
        Sub New(ByVal name As String, ByVal address As Integer, ByVal offset As Integer, ByVal length As Integer)
            Me.Name = name
            Me.Address = address
            Me.Offset = offset
            Me.Length = length
        End Sub

        ''' <summary>
        ''' All four members must match, so entries with the same address, offset and length are
        ''' still unequal when their names differ. For example, VIN1_SUPPLY = VIN2_SUPPLY is False:
        ''' 0, 0 and 8 match, but "VIN1_SUPPLY" and "VIN2_SUPPLY" do not.
        ''' </summary>
        Public Shared Operator =(ByVal a As stMuxedRO, ByVal b As stMuxedRO) As Boolean
            Return a.Name = b.Name AndAlso a.Address = b.Address AndAlso a.Offset = b.Offset AndAlso a.Length = b.Length
        End Operator

        ''' <summary>
        ''' Visual Basic requires = and &lt;&gt; to be declared as a pair; defining &lt;&gt; through
        ''' = keeps the two from ever disagreeing.
        ''' </summary>
        Public Shared Operator <>(ByVal a As stMuxedRO, ByVal b As stMuxedRO) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>
    ''' Each field is one entry. With Offset 0 and Length 8, a read takes all eight characters of
    ''' the byte text, counting from the left, so it returns the whole byte at its address.
    ''' </summary>
    Public Class MuxedROClass
        Public VIN1_SUPPLY As New stMuxedRO("VIN1_SUPPLY", 0, 0, 8)
        Public VIN2_SUPPLY As New stMuxedRO("VIN2_SUPPLY", 0, 0, 8)
        Public V33_SUPPLY As New stMuxedRO("V33_SUPPLY", 0, 0, 8)
        Public VAUX_SUPPLY As New stMuxedRO("VAUX_SUPPLY", 0, 0, 8)
        Public LOOP_1_VCPU As New stMuxedRO("LOOP_1_VCPU", 0, 0, 8)
        Public LOOP_2_VCPU As New stMuxedRO("LOOP_2_VCPU", 0, 0, 8)
        Public LOOP_1_OUTPUT_CURRENT As New stMuxedRO("LOOP_1_OUTPUT_CURRENT", 0, 0, 8)
        Public LOOP_2_OUTPUT_CURRENT As New stMuxedRO("LOOP_2_OUTPUT_CURRENT", 0, 0, 8)
        Public LOOP_1_INPUT_I As New stMuxedRO("LOOP_1_INPUT_I", 0, 0, 8)
        Public LOOP_2_INPUT_I As New stMuxedRO("LOOP_2_INPUT_I", 0, 0, 8)
        Public TEMP1 As New stMuxedRO("TEMP1", 0, 0, 8)
        Public TEMP2 As New stMuxedRO("TEMP2", 0, 0, 8)
        Public LOOP_1_CURR_RATIO As New stMuxedRO("LOOP_1_CURR_RATIO", 0, 0, 8)
        Public LOOP_2_CURR_RATIO As New stMuxedRO("LOOP_2_CURR_RATIO", 0, 0, 8)
        Public LOOP_1_I_STARTUP_REF_CODE As New stMuxedRO("LOOP_1_I_STARTUP_REF_CODE", 0, 0, 8)
        Public LOOP_2_I_STARTUP_REF_CODE As New stMuxedRO("LOOP_2_I_STARTUP_REF_CODE", 0, 0, 8)
        Public LOOP_1_PS_MODE As New stMuxedRO("LOOP_1_PS_MODE", 0, 0, 8)
        Public LOOP_2_PS_MODE As New stMuxedRO("LOOP_2_PS_MODE", 0, 0, 8)
        Public LOOP_1_FAIL_CODE_NONSTICK As New stMuxedRO("LOOP_1_FAIL_CODE_NONSTICK", 0, 0, 8)
        Public LOOP_2_FAIL_CODE_NONSTICK As New stMuxedRO("LOOP_2_FAIL_CODE_NONSTICK", 0, 0, 8)
        Public LOOP_1_FAIL_CODE_STICKY As New stMuxedRO("LOOP_1_FAIL_CODE_STICKY", 0, 0, 8)
        Public LOOP_2_FAIL_CODE_STICKY As New stMuxedRO("LOOP_2_FAIL_CODE_STICKY", 0, 0, 8)
        Public PIN_VALUE As New stMuxedRO("PIN_VALUE", 0, 0, 8)
        Public ADC_SADDR_1 As New stMuxedRO("ADC_SADDR_1", 0, 0, 8)
        Public ADC_SADDR_2 As New stMuxedRO("ADC_SADDR_2", 0, 0, 8)
        Public PI_FAULT As New stMuxedRO("PI_FAULT", 0, 0, 8)
        Public LOOP_1_PULSE_DELAY As New stMuxedRO("LOOP_1_PULSE_DELAY", 0, 0, 8)
        Public LOOP_2_PULSE_DELAY As New stMuxedRO("LOOP_2_PULSE_DELAY", 0, 0, 8)
        Public SYNC_CLK_PERIOD_GREATER As New stMuxedRO("SYNC_CLK_PERIOD_GREATER", 0, 0, 8)
        Public FREQUENCY_ERROR_RATIO As New stMuxedRO("FREQUENCY_ERROR_RATIO", 0, 0, 8)
        Public IN_RANGE As New stMuxedRO("IN_RANGE", 0, 0, 8)
        Public VIN_STATUS As New stMuxedRO("VIN_STATUS", 0, 0, 8)
        Public LOOP_1_EXT_TSEN As New stMuxedRO("LOOP_1_EXT_TSEN", 0, 0, 8)
        Public LOOP_2_EXT_TSEN As New stMuxedRO("LOOP_2_EXT_TSEN", 0, 0, 8)
        Public VAUX_LOW As New stMuxedRO("VAUX_LOW", 0, 0, 8)
        Public VIN1_HIGH As New stMuxedRO("VIN1_HIGH", 0, 0, 8)
        Public VIN1_LOW As New stMuxedRO("VIN1_LOW", 0, 0, 8)
        Public VIN2_HIGH As New stMuxedRO("VIN2_HIGH", 0, 0, 8)
        Public VIN2_LOW As New stMuxedRO("VIN2_LOW", 0, 0, 8)
        Public LOOP_1_C_COMP_OUT As New stMuxedRO("LOOP_1_C_COMP_OUT", 0, 0, 8)
        Public LOOP_2_C_COMP_OUT As New stMuxedRO("LOOP_2_C_COMP_OUT", 0, 0, 8)
        Public LOOP_1_PHASE_MULT_ANALOG As New stMuxedRO("LOOP_1_PHASE_MULT_ANALOG", 0, 0, 8)
        Public SUBTRACTION_REF As New stMuxedRO("SUBTRACTION_REF", 0, 0, 8)
        Public LOOP_1_LL_SCALE As New stMuxedRO("LOOP_1_LL_SCALE", 0, 0, 8)
        Public LOOP_2_LL_SCALE As New stMuxedRO("LOOP_2_LL_SCALE", 0, 0, 8)
    End Class

    ''' <summary>
    ''' The one shared instance: a module field is created once and shared by all code. Its fields
    ''' are public and writable, so an assignment such as MuxedRO.TEMP1.Length = 4 is seen by every
    ''' later reader.
    ''' </summary>
    Public MuxedRO As New MuxedROClass

End Module
