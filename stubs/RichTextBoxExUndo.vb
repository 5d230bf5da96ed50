'Stand-in for what Mono lacks: undo and redo for the program editor (RichTextBoxEx, compiled into
'DalleTix). Mono's RichTextBox undo puts back the wrong characters after the edits the program
'makes through SelectedText, and its Redo throws. So the editor keeps its own history: the text
'with its colours (Rtf) as it was before each change. What changes in one pass of the message loop
'(a paste, a line inserted and coloured) undoes as one step.
Namespace Global.RTBExVB
    Partial Public Class RichTextBoxEx
        Private ReadOnly stUndo As New Stack(Of Tuple(Of String, Integer))
        Private ReadOnly stRedo As New Stack(Of Tuple(Of String, Integer))
        Private tNow As Tuple(Of String, Integer) = Tuple.Create(Of String, Integer)(Nothing, 0)   'the text as it is now
        Private bPending, bRestoring As Boolean

        Public Shadows ReadOnly Property CanUndo As Boolean
            Get
                Return stUndo.Count > 0
            End Get
        End Property

        Public Shadows ReadOnly Property CanRedo As Boolean
            Get
                Return stRedo.Count > 0
            End Get
        End Property

        Public Shadows Sub Undo()
            If stUndo.Count > 0 Then Restore(stUndo, stRedo)
        End Sub

        Public Shadows Sub Redo()
            If stRedo.Count > 0 Then Restore(stRedo, stUndo)
        End Sub

        Public Shadows Sub ClearUndo()
            stUndo.Clear() : stRedo.Clear()
            MyBase.ClearUndo()
            If Not bPending Then TakeLater()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Not bRestoring And Not bPending Then
                stUndo.Push(tNow) : stRedo.Clear()
                TakeLater()
            End If
            MyBase.OnTextChanged(e)
        End Sub

        'The new text is taken once the change is complete, colours included
        Private Sub TakeLater()
            bPending = True
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf Take)) Else Take()
        End Sub

        Private Sub Take()
            If bPending Then tNow = Tuple.Create(Rtf, TextLength)
            bPending = False
        End Sub

        Private Sub Restore(ByVal stFrom As Stack(Of Tuple(Of String, Integer)), ByVal stTo As Stack(Of Tuple(Of String, Integer)))
            Take()
            stTo.Push(tNow)
            tNow = stFrom.Pop()
            Dim iSel As Integer = SelectionStart
            bRestoring = True
            If tNow.Item1 Is Nothing Then Text = "" Else Rtf = tNow.Item1
            'Mono's Rtf adds a line break at the end
            If TextLength > tNow.Item2 Then Me.Select(tNow.Item2, TextLength - tNow.Item2) : SelectedText = ""
            bRestoring = False
            Me.Select(Math.Min(iSel, TextLength), 0)
        End Sub
    End Class
End Namespace
