''' <summary>
''' Preferences ▸ Editor (userctlEditor.Get_Set_Editor_Settings): the editor's font, auto-indent,
''' tabs and colours (text, background, reserved words, comments). View holds the settings, OK
''' when accepted.
''' </summary>
Public Class frmEditorSettings
    Inherits Form

    Friend View As EDITOR_WINDOW
    Friend WithEvents cboFont As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Bounds = New Rectangle(100, 12, 170, 21)}
    ''' <summary>
    ''' One decimal place allows sizes such as 10.5 points between 6 and 36.
    ''' </summary>
    Friend WithEvents nudSize As New NumericUpDown With {.Minimum = 6, .Maximum = 36, .DecimalPlaces = 1, .Bounds = New Rectangle(276, 12, 50, 21)}
    Friend WithEvents ckbAIndnt As New CheckBox With {.Text = "Auto-indent", .Bounds = New Rectangle(100, 40, 110, 21)}
    Friend WithEvents ckbTabEn As New CheckBox With {.Text = "Indent with tabs", .Bounds = New Rectangle(210, 40, 120, 21)}
    ''' <summary>
    ''' Each colour button's Tag indexes both the Colors array and the Select Case in
    ''' btnColor_Click, so the two orders must match.
    ''' </summary>
    Friend WithEvents btnFColor As New Button With {.Text = "Text", .Tag = 0, .Bounds = New Rectangle(12, 70, 75, 25)}
    Friend WithEvents btnBColor As New Button With {.Text = "Background", .Tag = 1, .Bounds = New Rectangle(93, 70, 75, 25)}
    Friend WithEvents btnRColor As New Button With {.Text = "Reserved", .Tag = 2, .Bounds = New Rectangle(174, 70, 75, 25)}
    Friend WithEvents btnCColor As New Button With {.Text = "Comment", .Tag = 3, .Bounds = New Rectangle(255, 70, 75, 25)}
    Friend pnlSample As New FlowLayoutPanel With {.BorderStyle = BorderStyle.Fixed3D, .Bounds = New Rectangle(12, 104, 318, 44)}
    ''' <summary>
    ''' Three pieces of the sample line, coloured as reserved word, text and comment in ShowSample.
    ''' </summary>
    Friend lblSample() As Label = {New Label With {.Text = "MA"}, New Label With {.Text = " 2000 "}, New Label With {.Text = "' move"}}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(174, 158, 75, 25)}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(255, 158, 75, 25)}
    Friend WithEvents cdlgColor As New ColorDialog With {.FullOpen = True}

    ''' <summary>
    ''' Src supplies the starting values; the handlers then write each change into View.
    ''' </summary>
    Public Sub New(ByVal Src As EDITOR_WINDOW)
        Text = "Editor Settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(342, 196)
        For Each ff As FontFamily In FontFamily.Families
            cboFont.Items.Add(ff.Name)
        Next
        ' A font the editor uses but that is not installed is put first in the list, so selecting
        ' it still works.
        If Not cboFont.Items.Contains(Src.Font.Font) Then cboFont.Items.Insert(0, Src.Font.Font)
        cboFont.SelectedItem = Src.Font.Font
        ' Value is a Decimal and throws outside its range, so the size is clamped first: a size of
        ' 48 shows as 36.
        nudSize.Value = CDec(Math.Max(6, Math.Min(36, Src.Font.Size)))
        ckbAIndnt.Checked = Src.AIndnt
        ckbTabEn.Checked = Src.TabEn
        View = Src      'after the controls, whose change handlers copy them into View
        Controls.AddRange(New Control() {New Label With {.Text = "Font", .Bounds = New Rectangle(12, 15, 85, 21)}, cboFont, nudSize, _
                                         ckbAIndnt, ckbTabEn, btnFColor, btnBColor, btnRColor, btnCColor, pnlSample, btnOK, btnCancel})
        For Each lbl As Label In lblSample
            ' AutoSize and no margin make the three labels sit flush, like one line of code.
            lbl.AutoSize = True : lbl.Margin = Padding.Empty
        Next
        pnlSample.Controls.AddRange(lblSample)
        AcceptButton = btnOK : CancelButton = btnCancel
        ' Draws the sample from View once it is set.
        ShowSample()
    End Sub

    Private Sub Setting_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cboFont.SelectedIndexChanged, nudSize.ValueChanged, _
        ckbAIndnt.CheckedChanged, ckbTabEn.CheckedChanged
        ' Nothing selected leaves the editor's font name as it was.
        If cboFont.SelectedItem IsNot Nothing Then View.Font.Font = cboFont.SelectedItem
        View.Font.Size = nudSize.Value
        View.AIndnt = ckbAIndnt.Checked
        View.TabEn = ckbTabEn.Checked
        ShowSample()
    End Sub

    'Picks the colour of the button's tag: 0 text, 1 background, 2 reserved words, 3 comments
    Private Sub btnColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFColor.Click, btnBColor.Click, btnRColor.Click, btnCColor.Click
        Dim Colors() As Color = {View.FColor, View.BColor, View.RColor, View.CColor}
        ' Tag is read late-bound as the index of the colour to edit.
        cdlgColor.Color = Colors(sender.Tag)
        ' Cancelling the colour dialog changes nothing and leaves the sample as it is.
        If cdlgColor.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Select Case sender.Tag
            Case 0 : View.FColor = cdlgColor.Color
            Case 1 : View.BColor = cdlgColor.Color
            Case 2 : View.RColor = cdlgColor.Color
            Case 3 : View.CColor = cdlgColor.Color
        End Select
        ' Redrawn after the chosen colour is stored.
        ShowSample()
    End Sub

    'A sample line in the chosen font and colours: a reserved word, a value and a comment
    Private Sub ShowSample()
        ' The labels take the panel's back colour, having none set of their own.
        pnlSample.BackColor = View.BColor
        ' The panel's font is ambient to the labels, none of which sets its own, so all three take
        ' the chosen face and size.
        pnlSample.Font = New Font(View.Font.Font, View.Font.Size, FontStyle.Regular)
        lblSample(0).ForeColor = View.RColor : lblSample(1).ForeColor = View.FColor : lblSample(2).ForeColor = View.CColor
    End Sub
End Class
