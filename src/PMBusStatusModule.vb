''' <summary>
''' Maps a device family name and a status register name to an array of bit labels, and turns such
''' an array into per-bit enable flags. DetermineStatusLabel picks a per-family helper from the
''' family name. Each helper matches the register name against the CONST_ keys and returns one of
''' eight public module-level tables, where array index equals bit position: 16 entries for WORD and
''' 8 for every other register. A caller first fetches a label array and then passes it to
''' GenerateStatusEnable, which marks each "Not Supported" entry False. An unmatched family or
''' register yields Nothing, which GenerateStatusEnable cannot accept.
''' </summary>
Module PMBusStatusModule
    ' Constants
    Public Const CONST_CML As String = "CML"
    ''' <summary>
    ''' These constants, together with CONST_CML above, are the only statusName keys the three
    ''' helpers recognise. Each match compares against the constant's text, so changing a value here
    ''' changes the exact string that every caller must pass.
    ''' </summary>
    Public Const CONST_TEMPERATURE As String = "TEMPERATURE"
    Public Const CONST_INPUT As String = "INPUT"
    Public Const CONST_IOUT As String = "IOUT"
    Public Const CONST_MFR_SPECIFIC As String = "MFR_SPECIFIC"
    Public Const CONST_VOUT As String = "VOUT"
    Public Const CONST_WORD As String = "WORD"
    Public Const CONST_BYTE As String = "BYTE"

    ' Evsanor status labels
    ' 0 - 15
    Public EVSANOR_STATUS_WORD As String() = {"NONE OF THE ABOVE", _
                                               "CML", _
                                               "TEMPERATURE", _
                                               "VIN_UV_FAULT", _
                                               "IOUT_OC_FAULT", _
                                               "VOUT_OV_FAULT", _
                                               "OFF", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "POWER_GOOD#", _
                                               "MFR_SPECIFIC", _
                                               "INPUT", _
                                               "IOUT", _
                                               "VOUT"}


    ' PMBus Low Byte Status Labels
    ' 0 - 7
    Public EVSANOR_STATUS_BYTE As String() = {"NONE OF THE ABOVE", _
                                               "CML", _
                                               "TEMPERATURE", _
                                               "VIN_UV_FAULT", _
                                               "IOUT_OC_FAULT", _
                                               "VOUT_OV_FAULT", _
                                               "OFF", _
                                               "Not Supported"}

    ' PMBus Command Labels --- Vout
    ' 0 - 7
    Public EVSANOR_STATUS_VOUT As String() = {"Not Supported", _
                                              "Not Supported", _
                                              "TON_MAX_FAULT", _
                                              "VOUT_MAX_MIN_WARNING", _
                                              "VOUT_UV_FAULT", _
                                              "VOUT_UV_WARNING", _
                                              "VOUT_OV_WARNING", _
                                              "VOUT_OV_FAULT"}

    ' PMBus Command Labels --- IOUT
    ' 0 - 7
    Public EVSANOR_STATUS_IOUT As String() = {"POUT_OP_WARNING", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "IOUT_OC_WARNING", _
                                              "Not Supported", _
                                              "IOUT_OC_FAULT"}

    ' PMBus Command Labels --- Input
    ' 0 - 7
    Public EVSANOR_STATUS_INPUT As String() = {"PIN_OP_WARNING", _
                                                "IIN_OC_WARNING", _
                                                "Not Supported", _
                                                "Off due to VIN_UV", _
                                                "Not Supported", _
                                                "VIN_UV_WARNING", _
                                                "Not Supported", _
                                                "VIN_OV_FAULT"}

    ' PMBus Command Labels --- Temperature
    ' 0 - 7
    Public EVSANOR_STATUS_TEMP As String() = {"Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "OT_WARNING", _
                                              "OT_FAULT"}

    ' PMBus Command Labels --- CML
    ' 0 - 7
    Public EVSANOR_STATUS_CML As String() = {"Not Supported", _
                                             "Other Communication Errors", _
                                             "Not Supported", _
                                             "Not Supported", _
                                             "Not Supported", _
                                             "PEC Check Failed", _
                                             "Invalid/Unsupported Data", _
                                             "Invalid/Unsupported Command"}

    ' PMBus Command Labels --- MFR_SPECIFIC
    ' 0 - 7
    Public EVSANOR_STATUS_MFR_SPECIFIC As String() = {"Phase Fault", _
                                                      "TSEN High Fault", _
                                                      "VAUX UV Fault", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Per Phase Current Limit Warning", _
                                                      "Phase Fault"}

    ' Manhattan status labels
    Public MANHATTAN_STATUS_WORD As String() = {"NONE OF THE ABOVE", _
                                               "CML", _
                                               "TEMPERATURE", _
                                               "VIN_UV_FAULT", _
                                               "IOUT_OC_FAULT", _
                                               "VOUT_OV_FAULT", _
                                               "OFF", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "POWER_GOOD#", _
                                               "MFR_SPECIFIC", _
                                               "INPUT", _
                                               "IOUT", _
                                               "VOUT"}

    ''' <summary>
    ''' The byte table for each family repeats the first eight entries of that family's word table,
    ''' so bit i means the same thing in both. The byte tables are also identical across all three
    ''' families.
    ''' </summary>
    Public MANHATTAN_STATUS_BYTE As String() = {"NONE OF THE ABOVE", _
                                               "CML", _
                                               "TEMPERATURE", _
                                               "VIN_UV_FAULT", _
                                               "IOUT_OC_FAULT", _
                                               "VOUT_OV_FAULT", _
                                               "OFF", _
                                               "Not Supported"}

    ''' <summary>
    ''' Bit 3 reads "VOUT_MAX_WARNING" here but "VOUT_MAX_MIN_WARNING" for the Evsanor and
    ''' Saddleback families.
    ''' </summary>
    Public MANHATTAN_STATUS_VOUT As String() = {"Not Supported", _
                                              "Not Supported", _
                                              "TON_MAX_FAULT", _
                                              "VOUT_MAX_WARNING", _
                                              "VOUT_UV_FAULT", _
                                              "VOUT_UV_WARNING", _
                                              "VOUT_OV_WARNING", _
                                              "VOUT_OV_FAULT"}

    ''' <summary>
    ''' Unlike the Evsanor and Saddleback tables, bit 0 (POUT_OP_WARNING) is not reported here.
    ''' </summary>
    Public MANHATTAN_STATUS_IOUT As String() = {"Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "IOUT_OC_WARNING", _
                                              "Not Supported", _
                                              "IOUT_OC_FAULT"}

    ''' <summary>
    ''' Bits 0 and 1 are "Not Supported" here, where Evsanor and Saddleback have PIN_OP_WARNING and
    ''' IIN_OC_WARNING. GenerateStatusEnable therefore gives False, False, False, True, False, True,
    ''' False, True for this table.
    ''' </summary>
    Public MANHATTAN_STATUS_INPUT As String() = {"Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Off due to VIN_UV", _
                                                "Not Supported", _
                                                "VIN_UV_WARNING", _
                                                "Not Supported", _
                                                "VIN_OV_FAULT"}

    ''' <summary>
    ''' Only bits 6 and 7 are labelled, as in the other two families' temperature tables. The enable
    ''' flags come out as six False values followed by two True values.
    ''' </summary>
    Public MANHATTAN_STATUS_TEMP As String() = {"Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "Not Supported", _
                                              "OT_WARNING", _
                                              "OT_FAULT"}

    ''' <summary>
    ''' The CML table is identical for all three families. Its enable flags are True only at bits 1,
    ''' 5, 6 and 7.
    ''' </summary>
    Public MANHATTAN_STATUS_CML As String() = {"Not Supported", _
                                             "Other Communication Errors", _
                                             "Not Supported", _
                                             "Not Supported", _
                                             "Not Supported", _
                                             "PEC Check Failed", _
                                             "Invalid/Unsupported Data", _
                                             "Invalid/Unsupported Command"}

    ''' <summary>
    ''' Every entry is "Not Supported", so GenerateStatusEnable returns eight False values for
    ''' Manhattan MFR_SPECIFIC. Keeping eight entries gives this table the same length as the other
    ''' families' MFR_SPECIFIC tables.
    ''' </summary>
    Public MANHATTAN_STATUS_MFR_SPECIFIC As String() = {"Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported", _
                                                      "Not Supported"}

    ' Saddleback status labels
    Public SADDLEBACK_STATUS_WORD As String() = {"NONE OF THE ABOVE", _
                                                "CML", _
                                                "TEMPERATURE", _
                                                "VIN_UV_FAULT", _
                                                "IOUT_OC_FAULT", _
                                                "VOUT_OV_FAULT", _
                                                "OFF", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "POWER_GOOD#", _
                                                "MFR_SPECIFIC", _
                                                "INPUT", _
                                                "IOUT", _
                                                "VOUT"}

    ''' <summary>
    ''' Same contents as the Evsanor and Manhattan byte tables. Only the WORD and
    ''' MFR_SPECIFIC-related entries distinguish families at the word level, and even the word
    ''' tables match.
    ''' </summary>
    Public SADDLEBACK_STATUS_BYTE As String() = {"NONE OF THE ABOVE", _
                                                "CML", _
                                                "TEMPERATURE", _
                                                "VIN_UV_FAULT", _
                                                "IOUT_OC_FAULT", _
                                                "VOUT_OV_FAULT", _
                                                "OFF", _
                                                "Not Supported"}

    ''' <summary>
    ''' Identical to the Evsanor VOUT table, including the "VOUT_MAX_MIN_WARNING" text at bit 3. It
    ''' differs from Manhattan only in that one label.
    ''' </summary>
    Public SADDLEBACK_STATUS_VOUT As String() = {"Not Supported", _
                                                "Not Supported", _
                                                "TON_MAX_FAULT", _
                                                "VOUT_MAX_MIN_WARNING", _
                                                "VOUT_UV_FAULT", _
                                                "VOUT_UV_WARNING", _
                                                "VOUT_OV_WARNING", _
                                                "VOUT_OV_FAULT"}

    ''' <summary>
    ''' Bit 0 is labelled here, so the enable flags are True at bits 0, 5 and 7, against only 5 and
    ''' 7 for Manhattan.
    ''' </summary>
    Public SADDLEBACK_STATUS_IOUT As String() = {"POUT_OP_WARNING", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "IOUT_OC_WARNING", _
                                                "Not Supported", _
                                                "IOUT_OC_FAULT"}

    ''' <summary>
    ''' Same labels as the Evsanor input table. Bits 0, 1, 3, 5 and 7 come out enabled.
    ''' </summary>
    Public SADDLEBACK_STATUS_INPUT As String() = {"PIN_OP_WARNING", _
                                                  "IIN_OC_WARNING", _
                                                  "Not Supported", _
                                                  "Off due to VIN_UV", _
                                                  "Not Supported", _
                                                  "VIN_UV_WARNING", _
                                                  "Not Supported", _
                                                  "VIN_OV_FAULT"}

    ''' <summary>
    ''' Same as the other two families' temperature tables.
    ''' </summary>
    Public SADDLEBACK_STATUS_TEMP As String() = {"Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "Not Supported", _
                                                "OT_WARNING", _
                                                "OT_FAULT"}

    ''' <summary>
    ''' Same as the Evsanor and Manhattan CML tables.
    ''' </summary>
    Public SADDLEBACK_STATUS_CML As String() = {"Not Supported", _
                                               "Other Communication Errors", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "Not Supported", _
                                               "PEC Check Failed", _
                                               "Invalid/Unsupported Data", _
                                               "Invalid/Unsupported Command"}

    ''' <summary>
    ''' This differs from the Evsanor table in bits 0, 3 and 7, so Saddleback devices cannot share
    ''' DetermineStatusLabelEvsanor.
    ''' </summary>
    Public SADDLEBACK_STATUS_MFR_SPECIFIC As String() = {"Phase Fault High/Low", _
                                                         "TSEN High Fault", _
                                                         "VAUX UV Fault", _
                                                         "Weak Phase Warning", _
                                                         "Not Supported", _
                                                         "Not Supported", _
                                                         "Per Phase Current Limit Warning", _
                                                         "PRC Fault (Brother Fault)"}

    ' Generates the enabling array for the status label.
    Public Function GenerateStatusEnable(ByVal statusLabel As String()) As Boolean()
        ' Declares a one-element array (upper bound 0) holding False. An empty statusLabel
        ' therefore returns a single False rather than an empty array.
        Dim enabling(0) As Boolean

        ' A Nothing argument raises NullReferenceException at this Length access. Callers must
        ' check the result of DetermineStatusLabel before passing it in, since that function
        ' returns Nothing for an unknown family or register name.
        If statusLabel.Length > 0 Then
            ' ReDim without Preserve discards the initial element and allocates one Boolean per
            ' label, all starting False. For an 8-entry table the upper bound is 7, and for the
            ' 16-entry word table it is 15.
            ReDim enabling(statusLabel.Count() - 1)

            ' The same index i is used for label and flag, so enabling(i) describes bit i. For
            ' EVSANOR_STATUS_WORD, indices 7 to 10 come out False and index 11 (POWER_GOOD#) comes
            ' out True.
            For i As Integer = 0 To statusLabel.Count() - 1
                ' Only the exact text "Not Supported" disables a bit. Any other spelling counts as
                ' supported. For EVSANOR_STATUS_TEMP the result is six False values followed by
                ' True, True for OT_WARNING and OT_FAULT.
                If (statusLabel(i) <> "Not Supported") Then
                    enabling(i) = True
                Else
                    ' ReDim has already set every element to False, so this branch only restates
                    ' the default. It still keeps the rule visible: "Not Supported" means
                    ' disabled.
                    enabling(i) = False
                End If
            Next
        End If

        ' Each call returns a newly allocated array, so a caller can change the flags without
        ' touching the label tables. For non-empty input its length equals the label array's
        ' length.
        Return enabling
    End Function

    ' --- Function to Generate Status Labels --- '
    Function DetermineStatusLabel(ByVal deviceFamily As String, ByVal statusName As String) As String()
        ' Starts as Nothing and stays Nothing when no Case matches, which is what the function
        ' returns for an unrecognised family.
        Dim returnedStatusLabel As String()

        ' Determine the Device Family
        Select Case deviceFamily
            ' These five families share one label set, so a family added here also takes every
            ' Evsanor label and every enable flag.
            Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Example: ("SugarloafR1", "VOUT") lands here and returns EVSANOR_STATUS_VOUT, so
                ' bit 3 reads "VOUT_MAX_MIN_WARNING".
                returnedStatusLabel = DetermineStatusLabelEvsanor(statusName)
            ' Both Saddleback names share one helper. A Saddleback request for MFR_SPECIFIC
            ' therefore gets "Weak Phase Warning" at bit 3, which the Evsanor families report as
            ' "Not Supported".
            Case "Saddleback", "SaddlebackR1"
                returnedStatusLabel = DetermineStatusLabelSaddleback(statusName)

            ' Only the exact name "Manhattan" is listed. A revision-suffixed name such as
            ' "ManhattanR1" falls through every Case and yields Nothing.
            Case "Manhattan"
                returnedStatusLabel = DetermineStatusLabelManhattan(statusName)

        End Select

        ' The returned array is the module's own table, not a copy. Writing into it changes the
        ' labels seen by every later caller for that family and register.
        Return returnedStatusLabel
    End Function

    ' --- Function to Generate Status Labels for Evsanor/Sugarloaf --- '
    Function DetermineStatusLabelEvsanor(ByVal statusName As String) As String()
        ' Remains Nothing if statusName matches none of the eight keys. That includes the case
        ' where the family name matched but the register name did not.
        Dim returnedStatusLabel As String()

        ' Matching uses the constants' text, so passing the literal "VOUT" and passing CONST_VOUT
        ' select the same table.
        Select Case statusName
            ' WORD is the only key that returns a 16-entry table. Code indexing by bit must allow
            ' up to index 15 here and only up to 7 for every other key.
            Case CONST_WORD
                returnedStatusLabel = EVSANOR_STATUS_WORD
            Case CONST_BYTE
                returnedStatusLabel = EVSANOR_STATUS_BYTE
            Case CONST_VOUT
                returnedStatusLabel = EVSANOR_STATUS_VOUT
            Case CONST_IOUT
                returnedStatusLabel = EVSANOR_STATUS_IOUT
            Case CONST_TEMPERATURE
                returnedStatusLabel = EVSANOR_STATUS_TEMP
            Case CONST_INPUT
                returnedStatusLabel = EVSANOR_STATUS_INPUT
            Case CONST_CML
                returnedStatusLabel = EVSANOR_STATUS_CML
            ' Bits 0 and 7 of this table both read "Phase Fault", so a consumer keyed on the label
            ' text cannot tell those two bits apart.
            Case CONST_MFR_SPECIFIC
                returnedStatusLabel = EVSANOR_STATUS_MFR_SPECIFIC
        End Select

        ' Because this table is shared by all five Evsanor-group names, an edit to one of its
        ' elements applies to Evsanor, EvsanorR1, SugarloafR0, SugarloafR1 and Rangeley alike.
        Return returnedStatusLabel
    End Function

    ''' <summary>
    ''' Serves both "Saddleback" and "SaddlebackR1". Like the Evsanor version, it returns the shared
    ''' table itself, or Nothing for an unknown statusName.
    ''' </summary>
    Function DetermineStatusLabelSaddleback(ByVal statusName As String) As String()
        ' Stays Nothing when statusName matches none of the eight keys.
        Dim returnedStatusLabel As String()

        ' The key set and order are the same as in the Evsanor and Manhattan helpers. Only the
        ' tables returned differ.
        Select Case statusName
            Case CONST_WORD
                returnedStatusLabel = SADDLEBACK_STATUS_WORD
            Case CONST_BYTE
                returnedStatusLabel = SADDLEBACK_STATUS_BYTE
            Case CONST_VOUT
                returnedStatusLabel = SADDLEBACK_STATUS_VOUT
            Case CONST_IOUT
                returnedStatusLabel = SADDLEBACK_STATUS_IOUT
            Case CONST_TEMPERATURE
                returnedStatusLabel = SADDLEBACK_STATUS_TEMP
            Case CONST_INPUT
                returnedStatusLabel = SADDLEBACK_STATUS_INPUT
            Case CONST_CML
                returnedStatusLabel = SADDLEBACK_STATUS_CML
            Case CONST_MFR_SPECIFIC
                ' Returns the Saddleback-only MFR_SPECIFIC labels, where bit 0 reads "Phase Fault
                ' High/Low" and bit 7 reads "PRC Fault (Brother Fault)".
                returnedStatusLabel = SADDLEBACK_STATUS_MFR_SPECIFIC
        End Select

        ' Returns the shared table or Nothing. No copy is made.
        Return returnedStatusLabel
    End Function

    ''' <summary>
    ''' Serves only the "Manhattan" family. It uses the same eight keys, but its tables differ from
    ''' Evsanor in IOUT bit 0, INPUT bits 0 and 1, the VOUT bit 3 text, and an MFR_SPECIFIC table
    ''' with no supported bits.
    ''' </summary>
    Function DetermineStatusLabelManhattan(ByVal statusName As String) As String()
        ' Stays Nothing when statusName matches none of the eight keys.
        Dim returnedStatusLabel As String()

        Select Case statusName
            Case CONST_WORD
                returnedStatusLabel = MANHATTAN_STATUS_WORD
            Case CONST_BYTE
                returnedStatusLabel = MANHATTAN_STATUS_BYTE
            Case CONST_VOUT
                returnedStatusLabel = MANHATTAN_STATUS_VOUT
            Case CONST_IOUT
                ' Bit 0 is "Not Supported" in this table, so a POUT_OP_WARNING bit has no enabled
                ' label for Manhattan devices.
                returnedStatusLabel = MANHATTAN_STATUS_IOUT
            Case CONST_TEMPERATURE
                returnedStatusLabel = MANHATTAN_STATUS_TEMP
            Case CONST_INPUT
                returnedStatusLabel = MANHATTAN_STATUS_INPUT
            Case CONST_CML
                returnedStatusLabel = MANHATTAN_STATUS_CML
            Case CONST_MFR_SPECIFIC
                ' Every label in this table is "Not Supported". The entries are still returned, so
                ' the caller receives an eight-entry array whose enable flags are all False.
                returnedStatusLabel = MANHATTAN_STATUS_MFR_SPECIFIC
        End Select

        ' Returns the shared Manhattan table itself, or Nothing for an unrecognised register name.
        Return returnedStatusLabel
    End Function

End Module
