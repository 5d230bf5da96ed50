''' <summary>
''' Edits the global IO port settings in a dialog. On load it copies each GlobalIO record into a
''' private LocalIO copy and shows its type, active level, source/sink choice and comment in combo
''' boxes and text boxes. Each combo box's change handler writes the new value into the local copy,
''' compares it with the global one, colours the box blue or black, and sets or clears a bit in
''' lChanged. The type handler for ports 1-4 and 9-12 also clears a bit in lValid and turns the box
''' red when a selection maps to no type. Set copies the locals back into the globals and sends one
''' load command per port whose bits are set, then disposes the form; Cancel disposes it without
''' copying. In lChanged, bit n marks port n's type, bit 14+n its active level and bit 28+n its
''' source/sink.
''' </summary>
Public Class frmGlobalMDIIOSettings

    ''' <summary>
    ''' Working copies of the global port records; filled from the globals on load, edited by the
    ''' change handlers and written back to the globals only by Set.
    ''' </summary>
    Private LocalIO1 As New IO_PORT
    Private LocalIO2 As New IO_PORT
    Private LocalIO3 As New IO_PORT
    Private LocalIO4 As New IO_PORT
    Private LocalIO7 As New IO_PORT
    Private LocalIO8 As New IO_PORT
    Private LocalIO9 As New IO_PORT
    Private LocalIO10 As New IO_PORT
    Private LocalIO11 As New IO_PORT
    Private LocalIO12 As New IO_PORT
    Private LocalIO13 As New IO_PORT
    Private LocalI5 As New IO_PORT
    Private LocalEI As New IO_PORT
    ''' <summary>
    ''' One validity bit per port type, bit n for port n; all 42 bits (&amp;H3FFFFFFFFFF) are set on
    ''' load, and Set only warns unless the mask is back to that full value.
    ''' </summary>
    Private lValid As Long
    ''' <summary>
    ''' Change bits read by Set to pick which commands to send, for example port 3's source/sink is
    ''' bit 28 + 3 = 31 (&amp;H80000000).
    ''' </summary>
    Private lChanged As Long
    ''' <summary>
    ''' Stays False while the load handler fills the controls, so the type handler for ports 1-4 and
    ''' 9-12 ignores the SelectedIndexChanged events those assignments raise.
    ''' </summary>
    Private bLoaded As Boolean = False

    Private Sub frmGlobalMDIIOSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '************************************************************************************
        'Role...........: Sets the default values of local vars when the form loads.
        'Parameters.....: sender, e
        'Called by......: Form Load
        'Revision.......: 1.0, 07/27/12
        'Error Handling.: None
        '************************************************************************************

        'Center this window on main parent frmDalleTix
        With frmDalleTix
            ' Centres over the main window: with parent Left 100 and Width 1000 and this form 400
            ' wide, Left = 100 + (1000 - 400) / 2 = 400.
            Me.Left = .Left + ((.Width - Me.Width) / 2)
            Me.Top = .Top + ((.Height - Me.Height) / 2)
        End With

        ' The globals must be copied first, because the controls below are filled from the locals
        ' and every change handler compares locals with globals.
        Fill_P1_with_P2(LocalIO1, GlobalIO1)
        Fill_P1_with_P2(LocalIO2, GlobalIO2)
        Fill_P1_with_P2(LocalIO3, GlobalIO3)
        Fill_P1_with_P2(LocalIO4, GlobalIO4)
        Fill_P1_with_P2(LocalI5, GlobalI5)
        Fill_P1_with_P2(LocalIO7, GlobalIO7)
        Fill_P1_with_P2(LocalIO8, GlobalIO8)
        Fill_P1_with_P2(LocalIO9, GlobalIO9)
        Fill_P1_with_P2(LocalIO10, GlobalIO10)
        Fill_P1_with_P2(LocalIO11, GlobalIO11)
        Fill_P1_with_P2(LocalIO12, GlobalIO12)
        Fill_P1_with_P2(LocalIO13, GlobalIO13)

        ' Setting SelectedIndex raises the change handlers; the active and source/sink handlers
        ' are not gated by bLoaded and run now, but they find local equal to global, and lChanged
        ' is reset at the end anyway.
        Set_Type(cboType1, LocalIO1.IO_Type)
        cboActive1.SelectedIndex = LocalIO1.IO_Active
        cboSrcSnk1.SelectedIndex = LocalIO1.IO_SrcSnk
        txt1.Text = LocalIO1.IO_Comment

        Set_Type(cboType2, LocalIO2.IO_Type)
        cboActive2.SelectedIndex = LocalIO2.IO_Active
        cboSrcSnk2.SelectedIndex = LocalIO2.IO_SrcSnk
        txt2.Text = LocalIO2.IO_Comment

        Set_Type(cboType3, LocalIO3.IO_Type)
        cboActive3.SelectedIndex = LocalIO3.IO_Active
        cboSrcSnk3.SelectedIndex = LocalIO3.IO_SrcSnk
        txt3.Text = LocalIO3.IO_Comment

        Set_Type(cboType4, LocalIO4.IO_Type)
        cboActive4.SelectedIndex = LocalIO4.IO_Active
        cboSrcSnk4.SelectedIndex = LocalIO4.IO_SrcSnk
        txt4.Text = LocalIO4.IO_Comment

        Set_Type(cboType9, LocalIO9.IO_Type)
        cboActive9.SelectedIndex = LocalIO9.IO_Active
        cboSrcSnk9.SelectedIndex = LocalIO9.IO_SrcSnk
        txt9.Text = LocalIO9.IO_Comment

        Set_Type(cboType10, LocalIO10.IO_Type)
        cboActive10.SelectedIndex = LocalIO10.IO_Active
        cboSrcSnk10.SelectedIndex = LocalIO10.IO_SrcSnk
        txt10.Text = LocalIO10.IO_Comment

        Set_Type(cboType11, LocalIO11.IO_Type)
        cboActive11.SelectedIndex = LocalIO11.IO_Active
        cboSrcSnk11.SelectedIndex = LocalIO11.IO_SrcSnk
        txt11.Text = LocalIO11.IO_Comment

        Set_Type(cboType12, LocalIO12.IO_Type)
        cboActive12.SelectedIndex = LocalIO12.IO_Active
        cboSrcSnk12.SelectedIndex = LocalIO12.IO_SrcSnk
        txt12.Text = LocalIO12.IO_Comment

        ' Port 13 stores only types 60 and 61, as index plus 60, and has no source/sink; any other
        ' stored type leaves the box unselected.
        Select Case LocalIO13.IO_Type
            Case 60 : cboType13.SelectedIndex = 0
            Case 61 : cboType13.SelectedIndex = 1
        End Select
        cboActive13.SelectedIndex = LocalIO13.IO_Active
        txt13.Text = LocalIO13.IO_Comment

        ' Types 9 and 10 map to indices 0 and 1. Setting the index runs
        ' cboTypeI5_SelectedIndexChanged, which fills cboActiveI5 and selects the stored active
        ' level, so that list is only filled through this path.
        Select Case LocalI5.IO_Type
            Case 9, 10 : cboTypeI5.SelectedIndex = LocalI5.IO_Type - 9
        End Select
        txtI5.Text = LocalI5.IO_Comment

        'IO7/8 Options
        If AssistantTypes.DrvTyp = 6 Then

            'Setup type
            cboType7.SelectedIndex = iSet_Clk_Type(LocalIO7.IO_Type)
            cboActive7.SelectedIndex = LocalIO7.IO_Active
            txt7.Text = LocalIO7.IO_Comment

            cboType8.SelectedIndex = iSet_Clk_Type(LocalIO8.IO_Type)
            cboActive8.SelectedIndex = LocalIO8.IO_Active
            txt8.Text = LocalIO8.IO_Comment

        Else

            ' For other drive types, ports 7 and 8 are disabled here, and btnSet_Click skips their
            ' commands as well.
            cboType7.Enabled = False
            cboActive7.Enabled = False
            txt7.Enabled = False

            cboType8.Enabled = False
            cboActive8.Enabled = False
            txt8.Enabled = False

        End If

        'Don't allow Operator to mess with Comments
        If AssistantTypes.WinTyp = 2 Then

            ' The locals keep the global comments, so the unchanged comments still go out with
            ' each command.
            txt1.Enabled = False
            txt2.Enabled = False
            txt3.Enabled = False
            txt4.Enabled = False
            txtI5.Enabled = False
            txt7.Enabled = False
            txt8.Enabled = False
            txt9.Enabled = False
            txt10.Enabled = False
            txt11.Enabled = False
            txt12.Enabled = False
            txt13.Enabled = False

        End If

        ' The reset comes after all controls are filled, so anything the handlers did during
        ' loading is discarded: every type counts as valid and nothing as changed.
        lValid = &H3FFFFFFFFFF
        lChanged = 0
        ' From here on the type handler for ports 1-4 and 9-12 tracks edits.
        bLoaded = True

    End Sub

    ''' <summary>
    ''' Maps a stored port 7/8 type to a box index: 33-35 give 0-2 and 49-51 give 3-5, so 50 gives
    ''' 4; any other value gives 0. cboType7_8_SelectedIndexChanged applies the reverse mapping.
    ''' </summary>
    Private Function iSet_Clk_Type(ByVal iType As Integer) As Integer

        Select Case iType
            Case 33 To 35 : Return iType - 33
            Case 49 To 51 : Return iType - 46
        End Select
        Return 0

    End Function

    ''' <summary>
    ''' Selects the index for a stored type of ports 1-4 and 9-12: 0-8 keep their value, 11 becomes
    ''' 9, 16-21 become 10-15 and 23-25 become 16-18, so type 18 selects index 12. Types 9, 10,
    ''' 12-15, 22 and anything above 25 leave the selection as it was; iGet_Type maps the indices
    ''' back.
    ''' </summary>
    Private Sub Set_Type(ByRef cboType As ComboBox, ByVal iType As Integer)

        'Start up code to fill in current IO Types

        With cboType

            Select Case iType
                Case Is <= 8 : .SelectedIndex = iType
                Case 11 : .SelectedIndex = iType - 2
                ' 11 is taken by the case above, so this range only catches 12 to 15.
                Case 11 To 15 'N/A
                Case 16 To 21 : .SelectedIndex = iType - 6
                Case 23 To 25 : .SelectedIndex = iType - 7
                Case Else
            End Select

        End With


    End Sub

    ''' <summary>
    ''' Returns the port type for the selected index, the reverse of Set_Type. A result of -1 means
    ''' the choice is not allowed, and the type handler then marks the port invalid. No selection
    ''' (index -1) falls into the first case and also returns -1; an index above 20 returns 0.
    ''' </summary>
    Private Function iGet_Type(ByRef cboType As ComboBox) As Integer

        'Grab Selected Value From Box And Assign Appropriate Type

        iGet_Type = 0

        With cboType
            Select Case .SelectedIndex
                Case Is <= 8 : iGet_Type = .SelectedIndex
                Case 9 : iGet_Type = .SelectedIndex + 2
                ' Indices 10-12 give types 16-18 and index 14 gives 20.
                Case 10 To 12, 14 : iGet_Type = .SelectedIndex + 6
                ' Type 19 is accepted only when the active window's device is 6. That window is
                ' ANSI_Win(iActiveCom) when WinTyp is 2 and Doc_Win(iActiveDoc) otherwise.
                Case 13
                    If AssistantTypes.WinTyp = 2 Then
                        If ANSI_Win(iActiveCom).Device = 6 Then
                            iGet_Type = 19
                        Else
                            iGet_Type = -1
                        End If
                    Else
                        If Doc_Win(iActiveDoc).Device = 6 Then
                            iGet_Type = 19
                        Else
                            iGet_Type = -1
                        End If
                    End If
                ' Type 21 needs device 5 on an ANSI_Win window but device 6 on a Doc_Win window.
                Case 15
                    If AssistantTypes.WinTyp = 2 Then
                        If ANSI_Win(iActiveCom).Device = 5 Then
                            iGet_Type = 21
                        Else
                            iGet_Type = -1
                        End If
                    Else
                        If Doc_Win(iActiveDoc).Device = 6 Then
                            iGet_Type = 21
                        Else
                            iGet_Type = -1
                        End If
                    End If
                ' Items 19 and 20 (ENCAOUT, ATTNOUT) are no type a drive of these types takes.
                Case 16 : iGet_Type = .SelectedIndex + 7
                Case 19, 20 : iGet_Type = -1

                ' Indices 17 and 18 give types 24 and 25 under the same device test as index 15.
                Case 17, 18
                    If AssistantTypes.WinTyp = 2 Then
                        If ANSI_Win(iActiveCom).Device = 5 Then
                            iGet_Type = .SelectedIndex + 7
                        Else
                            iGet_Type = -1
                        End If
                    Else
                        If Doc_Win(iActiveDoc).Device = 6 Then
                            iGet_Type = .SelectedIndex + 7
                        Else
                            iGet_Type = -1
                        End If
                    End If
            End Select
        End With

    End Function

    ''' <summary>
    ''' Acts only when every type is valid. The locals are copied into the globals first, then
    ''' MakeLoad_Cmd runs in port order for each port with any change bit set. Each command reads
    ''' "Sn = type, active, srcsnk" and carries the port's comment; ports 5, 7, 8 and 13 send no
    ''' source/sink. On an invalid mask only the message box appears and the form stays open.
    ''' </summary>
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click


        ' Equality with the full 42-bit mask means a single cleared bit from any type box blocks
        ' the whole update.
        If lValid = &H3FFFFFFFFFF Then

            Fill_P1_with_P2(GlobalIO1, LocalIO1)
            Fill_P1_with_P2(GlobalIO2, LocalIO2)
            Fill_P1_with_P2(GlobalIO3, LocalIO3)
            Fill_P1_with_P2(GlobalIO4, LocalIO4)

            Fill_P1_with_P2(GlobalIO9, LocalIO9)
            Fill_P1_with_P2(GlobalIO10, LocalIO10)
            Fill_P1_with_P2(GlobalIO11, LocalIO11)
            Fill_P1_with_P2(GlobalIO12, LocalIO12)

            Fill_P1_with_P2(GlobalI5, LocalI5)
            Fill_P1_with_P2(GlobalIO7, LocalIO7)
            Fill_P1_with_P2(GlobalIO8, LocalIO8)

            Fill_P1_with_P2(GlobalIO13, LocalIO13)

            ' With set-changes-only unchecked every bit is forced on, so every port's command is
            ' sent; ports 7 and 8 are still sent only for drive type 6.
            If ckbSetChangesOnly.Checked = False Then
                'If "Set All" is selected, then all values should be set, otherwise look at only changed values
                lChanged = &H3FFFFFFFFFF

            End If

            '1
            If ((lChanged And 2) = 2) Or ((lChanged And &H8000) = &H8000) Or _
            ((lChanged And &H20000000) = &H20000000) Then MakeLoad_Cmd("S1 = " & LocalIO1.IO_Type.ToString & ", " & LocalIO1.IO_Active.ToString & ", " & LocalIO1.IO_SrcSnk.ToString, LocalIO1.IO_Comment, True, False)

            '2
            If ((lChanged And 4) = 4) Or ((lChanged And &H10000) = &H10000) Or _
            ((lChanged And &H40000000) = &H40000000) Then MakeLoad_Cmd("S2 = " & LocalIO2.IO_Type.ToString & ", " & LocalIO2.IO_Active.ToString & ", " & LocalIO2.IO_SrcSnk.ToString, LocalIO2.IO_Comment, True, False)

            '3
            If ((lChanged And 8) = 8) Or ((lChanged And &H20000) = &H20000) Or _
            ((lChanged And &H80000000L) = &H80000000L) Then MakeLoad_Cmd("S3 = " & LocalIO3.IO_Type.ToString & ", " & LocalIO3.IO_Active.ToString & ", " & LocalIO3.IO_SrcSnk.ToString, LocalIO3.IO_Comment, True, False)

            '4
            If ((lChanged And &H10) = &H10) Or ((lChanged And &H40000) = &H40000) Or _
            ((lChanged And &H100000000) = &H100000000) Then MakeLoad_Cmd("S4 = " & LocalIO4.IO_Type.ToString & ", " & LocalIO4.IO_Active.ToString & ", " & LocalIO4.IO_SrcSnk.ToString, LocalIO4.IO_Comment, True, False)

            '5
            If ((lChanged And &H20) = &H20) Or ((lChanged And &H80000) = &H80000) Then MakeLoad_Cmd("S5 = " & LocalI5.IO_Type.ToString & ", " & LocalI5.IO_Active.ToString, LocalI5.IO_Comment, True, False)

            '7, 8
            If AssistantTypes.DrvTyp = 6 Then
                ' Port 7 uses bits 7 and 21 (&H80, &H200000), port 8 bits 8 and 22 (&H100,
                ' &H400000).
                If ((lChanged And &H80) = &H80) Or ((lChanged And &H200000) = &H200000) Then MakeLoad_Cmd("S7 = " & LocalIO7.IO_Type.ToString & ", " & LocalIO7.IO_Active.ToString, LocalIO7.IO_Comment, True, False)
                If ((lChanged And &H100) = &H100) Or ((lChanged And &H400000) = &H400000) Then MakeLoad_Cmd("S8 = " & LocalIO8.IO_Type.ToString & ", " & LocalIO8.IO_Active.ToString, LocalIO8.IO_Comment, True, False)
            End If

            '9
            If ((lChanged And &H200) = &H200) Or ((lChanged And &H800000) = &H800000) Or _
            ((lChanged And &H2000000000) = &H2000000000) Then MakeLoad_Cmd("S9 = " & LocalIO9.IO_Type.ToString & ", " & LocalIO9.IO_Active.ToString & ", " & LocalIO9.IO_SrcSnk.ToString, LocalIO9.IO_Comment, True, False)

            '10
            If ((lChanged And &H400) = &H400) Or ((lChanged And &H1000000) = &H1000000) Or _
            ((lChanged And &H4000000000) = &H4000000000) Then MakeLoad_Cmd("S10 = " & LocalIO10.IO_Type.ToString & ", " & LocalIO10.IO_Active.ToString & ", " & LocalIO10.IO_SrcSnk.ToString, LocalIO10.IO_Comment, True, False)

            '11
            If ((lChanged And &H800) = &H800) Or ((lChanged And &H2000000) = &H2000000) Or _
            ((lChanged And &H8000000000) = &H8000000000) Then MakeLoad_Cmd("S11 = " & LocalIO11.IO_Type.ToString & ", " & LocalIO11.IO_Active.ToString & ", " & LocalIO11.IO_SrcSnk.ToString, LocalIO11.IO_Comment, True, False)

            '12
            If ((lChanged And &H1000) = &H1000) Or ((lChanged And &H4000000) = &H4000000) Or _
            ((lChanged And &H10000000000) = &H10000000000) Then MakeLoad_Cmd("S12 = " & LocalIO12.IO_Type.ToString & ", " & LocalIO12.IO_Active.ToString & ", " & LocalIO12.IO_SrcSnk.ToString, LocalIO12.IO_Comment, True, False)

            '13
            If ((lChanged And &H2000) = &H2000) Or ((lChanged And &H8000000) = &H8000000) Then MakeLoad_Cmd("S13 = " & LocalIO13.IO_Type.ToString & ", " & LocalIO13.IO_Active.ToString, LocalIO13.IO_Comment, True, False)

            ' The globals already hold the new values when the dialog is disposed.
            Me.Dispose()
        Else
            MDMsgBox("One or more Values are Invalid!", MsgBoxStyle.Exclamation, "Global IO Settings", False, "")

        End If

    End Sub


    ''' <summary>
    ''' Comment edits update only the local copy and set no change bit, so a comment alone sends a
    ''' command only when set-changes-only is unchecked.
    ''' </summary>
    Private Sub txt1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt1.TextChanged
        LocalIO1.IO_Comment = txt1.Text
    End Sub
    Private Sub txt2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt2.TextChanged
        LocalIO2.IO_Comment = txt2.Text
    End Sub
    Private Sub txt3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt3.TextChanged
        LocalIO3.IO_Comment = txt3.Text
    End Sub
    Private Sub txt4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt4.TextChanged
        LocalIO4.IO_Comment = txt4.Text
    End Sub
    Private Sub txtI5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtI5.TextChanged
        LocalI5.IO_Comment = txtI5.Text
    End Sub
    Private Sub txtI7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt7.TextChanged
        LocalIO7.IO_Comment = txt7.Text
    End Sub
    Private Sub txtI8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt8.TextChanged
        LocalIO8.IO_Comment = txt8.Text
    End Sub
    Private Sub txt9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt9.TextChanged
        LocalIO9.IO_Comment = txt9.Text
    End Sub
    Private Sub txt10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt10.TextChanged
        LocalIO10.IO_Comment = txt10.Text
    End Sub
    Private Sub txt11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt11.TextChanged
        LocalIO11.IO_Comment = txt11.Text
    End Sub
    Private Sub txt12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt12.TextChanged
        LocalIO12.IO_Comment = txt12.Text
    End Sub
    Private Sub txt13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt13.TextChanged
        LocalIO13.IO_Comment = txt13.Text
    End Sub

    ''' <summary>
    ''' Shared by the type boxes of ports 1-4 and 9-12. A valid type sets the port's lValid bit, is
    ''' stored in the local copy, and sets or clears bit n of lChanged depending on whether it
    ''' differs from the global. An invalid one (-1) clears the lValid bit, leaves the local type as
    ''' it was and turns the box red.
    ''' </summary>
    Private Sub cboType1_12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType1.SelectedIndexChanged, cboType2.SelectedIndexChanged, _
    cboType3.SelectedIndexChanged, cboType4.SelectedIndexChanged, cboType9.SelectedIndexChanged, cboType10.SelectedIndexChanged, _
    cboType11.SelectedIndexChanged, cboType12.SelectedIndexChanged

        Dim iType As Integer
        Dim bChanged As Boolean = False

        If bLoaded Then
            Dim Str As Object = sender
            ' The port number is the control name from the 8th character on, so cboType12 gives 12
            ' and cboType1 gives 1.
            Dim iIO As Long = CLng(Mid(Str.Name, 8))

            iType = iGet_Type(CType(sender, ComboBox))

            If iType >= 0 Then
                ' Re-validates the port after an earlier invalid choice; for port 3 this ORs in
                ' 2^3 = 8.
                lValid = lValid Or CLng(2 ^ iIO)

                Select Case iIO
                    Case 1
                        LocalIO1.IO_Type = iType
                        If LocalIO1.IO_Type <> GlobalIO1.IO_Type Then
                            bChanged = True
                        End If
                    Case 2
                        LocalIO2.IO_Type = iType
                        If LocalIO2.IO_Type <> GlobalIO2.IO_Type Then
                            bChanged = True
                        End If
                    Case 3
                        LocalIO3.IO_Type = iType
                        If LocalIO3.IO_Type <> GlobalIO3.IO_Type Then
                            bChanged = True
                        End If
                    Case 4
                        LocalIO4.IO_Type = iType
                        If LocalIO4.IO_Type <> GlobalIO4.IO_Type Then
                            bChanged = True
                        End If
                    Case 9
                        LocalIO9.IO_Type = iType
                        If LocalIO9.IO_Type <> GlobalIO9.IO_Type Then
                            bChanged = True
                        End If
                    Case 10
                        LocalIO10.IO_Type = iType
                        If LocalIO10.IO_Type <> GlobalIO10.IO_Type Then
                            bChanged = True
                        End If
                    Case 11
                        LocalIO11.IO_Type = iType
                        If LocalIO11.IO_Type <> GlobalIO11.IO_Type Then
                            bChanged = True
                        End If
                    Case 12
                        LocalIO12.IO_Type = iType
                        If LocalIO12.IO_Type <> GlobalIO12.IO_Type Then
                            bChanged = True
                        End If
                End Select

                If bChanged Then
                    lChanged = lChanged Or (CLng(2 ^ iIO))
                    Str.ForeColor = Color.Blue
                Else
                    Str.ForeColor = Color.Black
                    ' The subtraction is evaluated before And, so this ANDs with the full mask
                    ' minus the port's bit; for port 3 that is &H3FFFFFFFFF7, which clears bit 3
                    ' only.
                    lChanged = lChanged And &H3FFFFFFFFFF - (CLng(2 ^ iIO))
                End If
            Else
                lValid = lValid And &H3FFFFFFFFFF - (CLng(2 ^ iIO))
                Str.ForeColor = Color.Red
            End If

            Str = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Shared by the active-level boxes of ports 1-4 and 7-13; port 5 has its own handler. Unlike
    ''' the type handler, it is not gated by bLoaded and never touches lValid.
    ''' </summary>
    Private Sub cboActive1_4_7_13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboActive1.SelectedIndexChanged, cboActive2.SelectedIndexChanged, _
    cboActive3.SelectedIndexChanged, cboActive4.SelectedIndexChanged, cboActive7.SelectedIndexChanged, cboActive8.SelectedIndexChanged, _
    cboActive9.SelectedIndexChanged, cboActive10.SelectedIndexChanged, cboActive11.SelectedIndexChanged, cboActive12.SelectedIndexChanged, _
    cboActive13.SelectedIndexChanged

        Dim bChanged As Boolean = False

        Dim Str As Object = sender
        ' The port number starts at the 10th character, so cboActive13 gives 13; its change bit is
        ' 14 + n, so port 1 uses 2^15 = &H8000, matching the test in btnSet_Click.
        Dim iIO As Long = CLng(Mid(Str.name, 10))
        Dim iActive As Integer = CInt(Str.selectedindex)

        Select Case iIO
            Case 1
                LocalIO1.IO_Active = iActive
                If LocalIO1.IO_Active <> GlobalIO1.IO_Active Then
                    bChanged = True
                End If
            Case 2
                LocalIO2.IO_Active = iActive
                If LocalIO2.IO_Active <> GlobalIO2.IO_Active Then
                    bChanged = True
                End If
            Case 3
                LocalIO3.IO_Active = iActive
                If LocalIO3.IO_Active <> GlobalIO3.IO_Active Then
                    bChanged = True
                End If
            Case 4
                LocalIO4.IO_Active = iActive
                If LocalIO4.IO_Active <> GlobalIO4.IO_Active Then
                    bChanged = True
                End If
            Case 7
                LocalIO7.IO_Active = iActive
                If LocalIO7.IO_Active <> GlobalIO7.IO_Active Then
                    bChanged = True
                End If
            Case 8
                LocalIO8.IO_Active = iActive
                If LocalIO8.IO_Active <> GlobalIO8.IO_Active Then
                    bChanged = True
                End If
            Case 9
                LocalIO9.IO_Active = iActive
                If LocalIO9.IO_Active <> GlobalIO9.IO_Active Then
                    bChanged = True
                End If
            Case 10
                LocalIO10.IO_Active = iActive
                If LocalIO10.IO_Active <> GlobalIO10.IO_Active Then
                    bChanged = True
                End If
            Case 11
                LocalIO11.IO_Active = iActive
                If LocalIO11.IO_Active <> GlobalIO11.IO_Active Then
                    bChanged = True
                End If
            Case 12
                LocalIO12.IO_Active = iActive
                If LocalIO12.IO_Active <> GlobalIO12.IO_Active Then
                    bChanged = True
                End If
            Case 13
                LocalIO13.IO_Active = iActive
                If LocalIO13.IO_Active <> GlobalIO13.IO_Active Then
                    bChanged = True
                End If
        End Select

        If bChanged Then
            lChanged = lChanged Or (2 ^ (14 + iIO))
            Str.forecolor = Color.Blue
        Else
            Str.forecolor = Color.Black
            lChanged = lChanged And &H3FFFFFFFFFF - (2 ^ (14 + iIO))
        End If

        Str = Nothing  'release memory

    End Sub
    ''' <summary>
    ''' Same pattern for the source/sink boxes of ports 1-4 and 9-12, using bit 28 + n. Port 12 uses
    ''' 2^40 = &amp;H10000000000, the highest change bit any handler sets.
    ''' </summary>
    Private Sub cboSrcSnk1_4_9_12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSrcSnk1.SelectedIndexChanged, cboSrcSnk2.SelectedIndexChanged, _
    cboSrcSnk3.SelectedIndexChanged, cboSrcSnk4.SelectedIndexChanged, cboSrcSnk9.SelectedIndexChanged, _
    cboSrcSnk10.SelectedIndexChanged, cboSrcSnk11.SelectedIndexChanged, cboSrcSnk12.SelectedIndexChanged

        Dim bChanged As Boolean = False

        Dim Str As Object = sender
        Dim iIO As Long = CLng(Mid(Str.name, 10))
        Dim iSrcSnk As Integer = CInt(Str.selectedindex)

        Select Case iIO
            Case 1
                LocalIO1.IO_SrcSnk = iSrcSnk
                If LocalIO1.IO_SrcSnk <> GlobalIO1.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 2
                LocalIO2.IO_SrcSnk = iSrcSnk
                If LocalIO2.IO_SrcSnk <> GlobalIO2.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 3
                LocalIO3.IO_SrcSnk = iSrcSnk
                If LocalIO3.IO_SrcSnk <> GlobalIO3.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 4
                LocalIO4.IO_SrcSnk = iSrcSnk
                If LocalIO4.IO_SrcSnk <> GlobalIO4.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 9
                LocalIO9.IO_SrcSnk = iSrcSnk
                If LocalIO9.IO_SrcSnk <> GlobalIO9.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 10
                LocalIO10.IO_SrcSnk = iSrcSnk
                If LocalIO10.IO_SrcSnk <> GlobalIO10.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 11
                LocalIO11.IO_SrcSnk = iSrcSnk
                If LocalIO11.IO_SrcSnk <> GlobalIO11.IO_SrcSnk Then
                    bChanged = True
                End If
            Case 12
                LocalIO12.IO_SrcSnk = iSrcSnk
                If LocalIO12.IO_SrcSnk <> GlobalIO12.IO_SrcSnk Then
                    bChanged = True
                End If
        End Select

        If bChanged Then
            lChanged = lChanged Or (2 ^ (28 + iIO))
            Str.forecolor = Color.Blue
        Else
            Str.forecolor = Color.Black
            lChanged = lChanged And &H3FFFFFFFFFF - (2 ^ (28 + iIO))
        End If

        Str = Nothing  'release memory

    End Sub

    ''' <summary>
    ''' Ports 7 and 8 store 33 + index for indices 0-2 and 46 + index for 3-5, so index 4 stores 50.
    ''' The change bit is 7 or 8 (&amp;H80, &amp;H100). This handler accepts every selection, never
    ''' changes lValid and is not gated by bLoaded.
    ''' </summary>
    Private Sub cboType7_8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType7.SelectedIndexChanged, cboType8.SelectedIndexChanged
        Dim bChanged As Boolean = False
        Dim iIO As Long
        Dim iType As Integer
        Dim Str As Object = sender

        If Str.selectedindex >= 3 Then 'If CLK/DIR Out Then set to appropriate type
            iType = Str.selectedindex + 46
        Else
            iType = Str.selectedindex + 33
        End If

        If Str.name = "cboType7" Then

            iIO = 7
            LocalIO7.IO_Type = iType
            If LocalIO7.IO_Type <> GlobalIO7.IO_Type Then
                bChanged = True
            Else
                bChanged = False
            End If

        Else

            iIO = 8
            LocalIO8.IO_Type = iType
            If LocalIO8.IO_Type <> GlobalIO8.IO_Type Then
                bChanged = True
            Else
                bChanged = False
            End If
        End If

        If bChanged Then
            lChanged = lChanged Or (CLng(2 ^ iIO))
            Str.ForeColor = Color.Blue
        Else
            lChanged = lChanged And &H3FFFFFFFFFF - (CLng(2 ^ iIO))
            Str.ForeColor = Color.Black
        End If

        Str = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the port 5 active list for the chosen type: type 9 lists two voltage ranges, any
    ''' other type two current ranges. The caller reselects the stored active index right after.
    ''' </summary>
    Private Sub FillActive(ByVal iType As Integer)

        'Set Active Values based on Type
        With cboActiveI5.Items
            .Clear()

            If iType = 9 Then
                .Add("5 Volts")
                .Add("10 Volts")
            Else
                .Add("0-20 mA")
                .Add("4-20 mA")
            End If

        End With

    End Sub

    ''' <summary>
    ''' The globals were never written, so cancelling leaves every setting as it was.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Port 5's type is index + 9 (0 gives 9, 1 gives 10) with change bit 5 (&amp;H20). The active
    ''' list is rebuilt for the new type and the stored active index reselected, which raises
    ''' cboActiveI5_SelectedIndexChanged.
    ''' </summary>
    Private Sub cboTypeI5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTypeI5.SelectedIndexChanged
        With cboTypeI5
            LocalI5.IO_Type = .SelectedIndex + 9
            FillActive(LocalI5.IO_Type)
            cboActiveI5.SelectedIndex = LocalI5.IO_Active
            If LocalI5.IO_Type <> GlobalI5.IO_Type Then
                lChanged = lChanged Or &H20
                .ForeColor = Color.Blue
            Else
                ' &H3FFFFFFFFDF is the full mask without bit 5.
                lChanged = lChanged And &H3FFFFFFFFDF
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    ''' <summary>
    ''' Port 5's active level uses bit 14 + 5 = 19 (&amp;H80000); &amp;H3FFFFF7FFFF is the full mask
    ''' without it.
    ''' </summary>
    Private Sub cboActiveI5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboActiveI5.SelectedIndexChanged
        With cboActiveI5
            LocalI5.IO_Active = .SelectedIndex
            If LocalI5.IO_Active <> GlobalI5.IO_Active Then
                lChanged = lChanged Or &H80000
                .ForeColor = Color.Blue
            Else
                lChanged = lChanged And &H3FFFFF7FFFF
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    ''' <summary>
    ''' Port 13's type is index + 60 with change bit 13 (&amp;H2000); &amp;H3FFFFFFDFFF clears just
    ''' that bit.
    ''' </summary>
    Private Sub cboType13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType13.SelectedIndexChanged
        With cboType13
            LocalIO13.IO_Type = .SelectedIndex + 60
            If LocalIO13.IO_Type <> GlobalIO13.IO_Type Then
                lChanged = lChanged Or &H2000
                .ForeColor = Color.Blue
            Else
                lChanged = lChanged And &H3FFFFFFDFFF
                .ForeColor = Color.Black
            End If
        End With
    End Sub

End Class
