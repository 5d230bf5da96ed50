Imports System.Drawing.Printing

Namespace Global.RTBExVB
    ''' <summary>
    ''' The program editor's text box: a RichTextBox that selects what Find finds and prints its
    ''' own text page by page.
    ''' </summary>
    Public Class RichTextBoxEx
        Inherits RichTextBox

        'Finds the text from iStart and selects it; returns its index or -1
        Public Shadows Function Find(ByVal strFind As String, ByVal iStart As Integer, ByVal rtbOpts As RichTextBoxFinds) As Integer
            If strFind.Length = 0 Then Return -1
            Dim iAt As Integer = MyBase.Find(strFind, iStart, rtbOpts)
            If iAt >= 0 Then Me.Select(iAt, strFind.Length)
            Return iAt
        End Function

        'The page is laid out in hundredths of an inch; Mono's printer graphics draw text in points (1/72 inch)
        'whatever their PageUnit says (lines, images and a preview keep it), so there text is placed in points
        Public Shared ReadOnly fTextUnit As Single = If(Type.GetType("Mono.Runtime") Is Nothing, 1.0F, 0.72F)

        'Where text must go to fill the rectangle rc of a page that doc prints or previews
        Public Shared Function TextRect(ByVal rc As Rectangle, ByVal doc As PrintDocument) As RectangleF
            Dim f As Single = If(doc.PrintController.IsPreview, 1.0F, fTextUnit)
            Return New RectangleF(rc.X * f, rc.Y * f, rc.Width * f, rc.Height * f)
        End Function

        'Draws the lines from iCharFrom that fit on the page (unless bMeasureOnly) and returns the
        'index of the first character that did not fit
        Public Function FormatRange(ByVal bMeasureOnly As Boolean, ByVal e As PrintPageEventArgs, ByVal iCharFrom As Integer, ByVal iCharTo As Integer) As Integer
            Dim fUnit As Single = fTextUnit
            Dim rcPage As RectangleF = New RectangleF(e.MarginBounds.X * fUnit, e.MarginBounds.Y * fUnit, e.MarginBounds.Width * fUnit, e.MarginBounds.Height * fUnit)
            Dim fLineHt As Single = Me.Font.GetHeight(e.Graphics) * fUnit
            Dim fY As Single = rcPage.Top
            Dim iPos As Integer = iCharFrom
            Do While iPos < iCharTo AndAlso fY + fLineHt <= rcPage.Bottom
                Dim iEnd As Integer = Me.Text.IndexOf(vbLf, iPos, iCharTo - iPos)
                If iEnd < 0 Then iEnd = iCharTo
                If Not bMeasureOnly Then
                    e.Graphics.DrawString(Me.Text.Substring(iPos, iEnd - iPos), Me.Font, Brushes.Black, rcPage.Left, fY)
                End If
                fY += fLineHt
                iPos = iEnd + 1
            Loop
            Return Math.Min(iPos, iCharTo)
        End Function

        'Nothing is held between pages, so there is nothing to release
        Public Sub FormatRangeDone()
        End Sub
    End Class
End Namespace
