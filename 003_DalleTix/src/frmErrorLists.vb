''' <summary>
''' Shows the error codes and descriptions for one device type in a list view. On load it either
''' centres itself over frmDalleTix or restores a saved position and size. It then selects the
''' active window's device in the combo, which raises SelectedIndexChanged when the index changes
''' and so fills the list. Move, resize and dispose copy the bounds into the shared iEL_ variables
''' so the next opening reuses them. Closing also unchecks the main form's error-list menu item.
''' </summary>
Public Class frmErrorLists

    ''' <summary>
    ''' Holds the array currently shown; FillList skips element 0, so entries start at index 1.
    ''' </summary>
    Friend ECs() As ErrCode
    Private bLoaded As Boolean = False

    Private Sub frmErrorLists_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        iEL_Top = Me.Top
        iEL_Height = Me.Height
        iEL_Left = Me.Left
        iEL_Width = Me.Width

        frmDalleTix.mnuErrList.Checked = False

    End Sub
    Private Sub frmErrorLists_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim iDevice As Integer

        With frmDalleTix

            ' A saved height of zero means no bounds are stored yet, so the form is centred; e.g.
            ' main form at Left 100 and 800 wide with this form 400 wide gives Left 100 + 200 =
            ' 300.
            If iEL_Height = 0 Then
                Me.Left = CInt(.Left + (.Width - Me.Width) / 2)
                Me.Top = CInt(.Top + (.Height - Me.Height) / 2)
            Else
                Me.Left = iEL_Left
                Me.Top = iEL_Top
                Me.Height = iEL_Height
                Me.Width = iEL_Width
            End If

            ' Type 1 reads the document window list and any other type reads the ANSI window list;
            ' the Device value is used directly as the combo index.
            If ActiveWindow.Type = 1 Then
                iDevice = Doc_Win(iActiveDoc).Device
            Else
                iDevice = ANSI_Win(iActiveCom).Device
            End If

            cboDevices.SelectedIndex = iDevice

        End With

        Me.Show()
        Me.lvErrorList.Focus()
        ' Set last so the bound assignments above, which raise Move and Resize, are not saved back
        ' before placement finishes.
        bLoaded = True

    End Sub
    Private Sub frmErrorLists_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If bLoaded Then
            iEL_Top = Me.Top
            iEL_Height = Me.Height
            iEL_Left = Me.Left
            iEL_Width = Me.Width
        End If
    End Sub
    Private Sub frmErrorLists_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Pins Done 10 pixels from the bottom-right client corner and stretches the list to fill
        ' the space above it.
        btnDone.Top = (Me.ClientSize.Height - (btnDone.Height + 10))
        btnDone.Left = (Me.ClientSize.Width - (btnDone.Width + 10))

        lvErrorList.Width = Me.ClientSize.Width - 20
        lvErrorList.Height = btnDone.Top - (lvErrorList.Top + 10)

        If bLoaded Then
            iEL_Top = Me.Top
            iEL_Height = Me.Height
            iEL_Left = Me.Left
            iEL_Width = Me.Width
        End If

    End Sub

    Private Sub FillList(ByVal iType As Integer)

        ' Any iType outside 1 to 8 leaves ECs unchanged.
        Select Case iType
            Case 6
                ECs = MECs
            Case 5
                ECs = AECs
            Case 1
                ECs = IECs
            Case 2
                ECs = IAECs
            Case 4
                ECs = LMECs
            Case 3
                ECs = PECs
            Case 7
                ECs = MMECs
            Case 8
                ECs = LECs
        End Select

        With lvErrorList
            .Items.Clear()

            Dim itmX As ListViewItem
            ' An array of length 1 yields an empty list.
            For i As Integer = 1 To ECs.Length - 1
                itmX = New ListViewItem(ECs(i).Code.ToString)
                itmX.SubItems.Add(ECs(i).Description)
                .Items.Add(itmX)
            Next i
            .AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)

        End With

    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Dispose()
    End Sub

    Private Sub cboDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDevices.SelectedIndexChanged

        Dim iType As Integer = 0

        ' Index 0, or -1 with nothing selected, keeps the current list.
        If cboDevices.SelectedIndex > 0 Then
            Select Case (cboDevices.SelectedIndex)
                Case 1 ' "LMDxM"
                    iType = 1
                Case 2 ' "LMDAM"
                    iType = 2
                Case 3 ' "LMDxP"
                    iType = 3
                Case 4 ' "LMMxM"
                    iType = 4
                Case 5 ' "MAI"
                    iType = 5
                Case 6 ' "MDI"
                    iType = 6
                Case 7 ' "MAMs"
                    iType = 7
                Case 8 ' "LYNX/uLynx"
                    iType = 8
            End Select

            If iType > 0 Then
                FillList(iType)
            End If

        End If

    End Sub
End Class
