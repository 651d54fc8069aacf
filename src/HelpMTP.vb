' Fills the memory-section labels of a help dialog for the currently selected device, with the
' text chosen by the name of a tab. The constructor creates the designer controls first and then
' calls PopulateHelpMTPForm, so the labels exist before their text is replaced. The device is read
' from the shared Device list at SelectedDeviceIndex. The address ranges come from
' EvsanorRegisterList. Only the "Common" tab gets labels with address ranges; every other tab name
' gets the bare section names.
Partial Public Class HelpMTP

    ''' <summary>
    ''' The tab name defaults to "Common", so a dialog opened without an argument shows the labels
    ''' with address ranges.
    ''' </summary>
    Sub New(Optional ByVal selectedTab As String = "Common")
        InitializeComponent()
        PopulateHelpMTPForm(selectedTab)
    End Sub

    ''' <summary>
    ''' Sets label text directly on the form's controls and returns nothing; it is called once, from
    ''' the constructor, after InitializeComponent.
    ''' </summary>
    Private Sub PopulateHelpMTPForm(ByVal selectedTab As String)

        ' Only the "Evsanor" family changes any text. For every other family the dialog keeps the
        ' texts set in the designer.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor"

                '=====================================================================================================
                '   Set the description of memory sections based on the selected tab.
                '=====================================================================================================
                Select Case selectedTab

                    ' Each range is built from Hex, which gives digits without a prefix, and
                    ' PadLeft, which adds zeros up to two characters: a start of 5 and an end of
                    ' 26 show as "(0x05-0x1A)". PadLeft never shortens a value, so 256 would show
                    ' as "100".
                    Case "Common"
                        '=====================================================================================================
                        '   Common tab.
                        '=====================================================================================================
                        lblTrim.Text = "Trim" & vbCrLf & _
                                        "" & "(0x" & Hex(EvsanorRegisterList.Evsanor.ComTrimStart).ToString.PadLeft(2, "0") & "-" & "0x" & Hex(EvsanorRegisterList.Evsanor.ComTrimEnd).ToString.PadLeft(2, "0") & ")"
                        lblUser.Text = "User" & vbCrLf & _
                                        "(0x" & Hex(EvsanorRegisterList.Evsanor.ComUserStart).ToString.PadLeft(2, "0") & "-" & "0x" & Hex(EvsanorRegisterList.Evsanor.ComUserEnd).ToString.PadLeft(2, "0") & ")"
                        lblRO.Text = "Read-Only" & vbCrLf & _
                                        "(0x" & Hex(EvsanorRegisterList.Evsanor.ComROStart).ToString.PadLeft(2, "0") & "-" & "0x" & Hex(EvsanorRegisterList.Evsanor.ComROEnd).ToString.PadLeft(2, "0") & ")"
                        lblRW.Text = "Read-Write" & vbCrLf & _
                                        "(0x" & Hex(EvsanorRegisterList.Evsanor.ComRWStart).ToString.PadLeft(2, "0") & "-" & "0x" & Hex(EvsanorRegisterList.Evsanor.ComRWEnd).ToString.PadLeft(2, "0") & ")"
                        ' The description adds the user read-only subrange in parentheses, taken
                        ' from the ComUserRO bounds rather than the ComRO bounds used by lblRO.
                        lblRODescription.Text = "The Read-Only Section contains device information, such as telemetry, warnings, faults, and system status." & _
                                                "(0x" & Hex(EvsanorRegisterList.Evsanor.ComUserROStart).ToString.PadLeft(2, "0") & "-" & "0x" & Hex(EvsanorRegisterList.Evsanor.ComUserROEnd.ToString).PadLeft(2, "0") & " is User Read-Only section " & _
                                                "contains silicon version, product ID, etc.)"
                    ' The loop tabs leave the section labels alone here; their text is set by the
                    ' check below the Select block.
                    Case "Loop1"
                        '=====================================================================================================
                        '   Loop 1 tab.
                        '=====================================================================================================

                        ' No changes needed for this loop.

                    Case "Loop2"
                        '=====================================================================================================
                        '   Loop 2 tab.
                        '=====================================================================================================

                        ' No changes needed for this loop.

                End Select

                '=====================================================================================================
                '   Set up device-specific messages.
                '=====================================================================================================
                lblMfr.Text = "Mfr"
                ' Any tab other than "Common", including a name no Case matches, gets these
                ' section names without address ranges.
                If selectedTab <> "Common" Then
                    lblTrim.Text = "Trim"
                    lblUser.Text = "User"
                    lblRO.Text = "Read-Only"
                    lblRW.Text = "Read-Write"
                End If

        End Select

    End Sub

End Class
