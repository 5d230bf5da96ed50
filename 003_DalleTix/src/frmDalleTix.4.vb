Imports System.IO

Partial Public Class frmDalleTix
    Inherits System.Windows.Forms.Form

#Region " Printing Code "

    Private Sub mnuSaveAs_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveAs.MouseUp

        Dim hiWindow As Integer
        Dim strExt As String
        Dim strCurrentName As String
        Dim hFileName As IO.FileInfo
        Dim strFileName As String
        Dim strExtension As String

        hiWindow = StartUpModule.ActiveWindow.WinPtr
        'If it's a document, save the document to the new file name...
        If StartUpModule.Windows(hiWindow).Type = WinType.Document Then

            ' The old name is kept before the dialog, so the window list and file list can be
            ' renamed from it afterwards.
            strCurrentName = StartUpModule.Doc_Win(iActiveDoc).Name
            hFileName = My.Computer.FileSystem.GetFileInfo(StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Name) 'returns hFileName.directoryname
            strFileName = hFileName.Name
            strExt = hFileName.Extension
            If StartUpModule.drGet_File(FILEIO.UPLOAD, FIPRPS.DOCUMENTS, _
                                        StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Name) = DialogResult.Yes Then

                ' The FileInfo is re-read after the dialog so it reflects the name chosen there.
                hFileName = My.Computer.FileSystem.GetFileInfo(StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Name)
                'Save the Document
                CTLe(StartUpModule.iActiveDoc).rtbEditor.SaveFile(StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Name, _
                                       RichTextBoxStreamType.PlainText)

                CTLe(iActiveDoc).rtbEditor.Modified = False

                'Change the tab name
                NE(iActiveDoc).Text = hFileName.Name

                Windows(hiWindow).Name = hFileName.Name

                ActiveWindow = FindWindow(hFileName.Name)

                Rename_WindowList_Item(strCurrentName, hFileName.Name)
                Rename_FileList_Item(strCurrentName, StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Name)

                'Change user directory; the current user directory is used 
                'to name this subdirectory where the backups 
                'go. Windows users can decide to remove this and just have one directory or
                'set this as they desire.

                strLastDirectory = hFileName.DirectoryName

                strUser_Dir = hFileName.DirectoryName

                ' Only a change of extension changes the device. Unknown extensions fall back to
                ' INKJET.
                If hFileName.Extension <> strExt Then

                    'change the selected device...
                    strExtension = hFileName.Extension

                    If strExtension = ".lxt" Then
                        StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Device = DeviceType.LINE
                    ElseIf strExtension = ".ixt" Then
                        StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Device = DeviceType.INKJET
                    ElseIf strExtension = ".mxt" Then
                        StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Device = DeviceType.MATRIX
                    ElseIf strExtension = ".axt" Then
                        StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Device = DeviceType.ASCII
                    Else
                        StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Device = DeviceType.INKJET 'set as default
                    End If

                    ' Device settings are applied before the program is reloaded, so the reload
                    ' uses the new device.
                    CTLe(StartUpModule.iActiveDoc).SetDeviceSettings(True)

                    With CTLe(iActiveDoc).rtbEditor
                        ' The text is cleared and reloaded from the saved file under the new
                        ' device. Modified is reset afterwards because the reload is not a user
                        ' edit.
                        .Text = ""
                        LoadProgram(StartUpModule.iActiveDoc, StartUpModule.Doc_Win(StartUpModule.iActiveDoc).Name)
                        .SelectionStart = .Text.Length
                        .Modified = False
                    End With

                End If

            End If

        Else

            ' The default name for saving received port data is the window name plus ".txt" in the
            ' user directory.
            StartUpModule.strCOMM_FileName = Path.Combine(StartUpModule.strUser_Dir, StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Window.Name & ".txt")
            hFileName = My.Computer.FileSystem.GetFileInfo(StartUpModule.strCOMM_FileName) 'returns hFileName.directoryname
            strFileName = hFileName.Name
            strExt = hFileName.Extension
            If StartUpModule.drGet_File(FILEIO.SAVEAS, FIPRPS.ANSIWINDOW, StartUpModule.strCOMM_FileName) = DialogResult.Yes Then

                hFileName = My.Computer.FileSystem.GetFileInfo(StartUpModule.strCOMM_FileName) 'returns hFileName.directoryname

                ' An existing file is backed up before SaveFile overwrites it.
                If hFileName.Exists Then
                    StartUpModule.Backup_File(StartUpModule.strCOMM_FileName)
                End If
                SaveFile()
                'No name change in Window List or File List because this is only
                'text that has been received on the COMM port - nothing is editable
                'in the progile's file.

            End If
        End If

    End Sub


    Private Sub mnuPrint_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click, tsbtnPrint.Click

        Dim result As DialogResult

        With PrintDialog1

            ' A document prints whole, so Selection is offered only for other windows.
            If StartUpModule.ActiveWindow.Type = WinType.Document Then
                .AllowSelection = False
                .AllowCurrentPage = False
                .AllowSomePages = False

            Else
                .AllowSelection = True
                .AllowCurrentPage = False
                .AllowSomePages = False

            End If

            result = .ShowDialog()

            If result = DialogResult.OK Then
                ' Copies the printer and options chosen in the dialog; without this,
                ' PrintDocument1 would print on its default settings.
                PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument1.Print()
            End If

        End With

    End Sub

    Private Sub PrintRamViewer(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    mnuGraphic.MouseUp, _
    mnuText.MouseUp


        Dim result As DialogResult

        With PrintDialog1
            .AllowSelection = True
            .AllowCurrentPage = False
            .AllowSomePages = False

            result = .ShowDialog(Me)

            If result = DialogResult.OK Then

                ' Tag 0 selects the bitmap print; any other tag selects the paged text print.
                If sender.tag = 0 Then
                    bPrintRVPic = True
                    'Prepare to print this RAM Viewer as a bitmap image...
                    PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                    PrintDocument1.Print()
                Else
                    bPrintRVTxt = True
                    'Prepare to print this RAM Viewer as text...
                    PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                    PrintDocument1.Print()
                End If

            End If
        End With

    End Sub

    Private Sub Preview(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        mnuGraphicPreview.MouseUp, _
        mnuTextPreview.MouseUp

        'Previews a RamViewer report (text or pic) before printing

        Dim printpreview As New PrintPreviewDialog

        ' The flag must be set before ShowDialog, because the preview runs BeginPrint, PrintPage
        ' and EndPrint on PrintDocument1 to build its pages.
        If sender.tag = 0 Then
            bPrintRVPic = True
        Else
            bPrintRVTxt = True
        End If

        ' The preview is sized to match the main form.
        printpreview.Document = PrintDocument1
        printpreview.WindowState = FormWindowState.Normal
        printpreview.Height = Me.Height
        printpreview.Width = Me.Width
        printpreview.ShowDialog(Me)
        bPrintRVPic = False
        bPrintRVTxt = False
        printpreview.Dispose()
        PrintDocument1.PrintController = New Printing.StandardPrintController    'Mono's preview leaves its controller on the document, and the next print or preview would go to it

    End Sub

    ''' <summary>
    ''' For a text print of the RAM grid, this splits the grid into pages before any page is drawn.
    ''' Pages are keyed in row-major order: key = rowBand * maxPagesWide + columnBand. With 3 pages
    ''' across, the second band of rows uses keys 3, 4 and 5.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        Dim formWidth As Integer
        Dim formHeight As Integer
        Dim rows As Integer
        Dim cols As Integer


        If bPrintRVTxt Then

            With frmRamViewer.dgRamViewer

                pages = New Dictionary(Of Integer, pageDetails)

                'get the width/height of the page (its Bounds: Mono leaves PrintableArea empty)

                formWidth = CInt(PrintDocument1.DefaultPageSettings.Bounds.Width) - 40 'give left a margin 

                formHeight = CInt(PrintDocument1.DefaultPageSettings.Bounds.Height) - 100 'and the top


                Dim num As Integer = 0

                pages.Add(num, New pageDetails)

                'step 1 move columns to the correct page
                Dim columns As Integer = 0

                Dim totalWidth As Integer = .Columns(0).Width


                ' When a column would overflow the usable width, the current page keeps the
                ' columns counted so far. A new page then starts at column i, and that column is
                ' its first.
                For i As Integer = 0 To .Columns.Count - 1

                    If totalWidth + .Columns(i).Width < formWidth Then
                        'if we can fit another column on the page
                        'increment the column counter
                        totalWidth += .Columns(i).Width
                        columns += 1
                    Else
                        'no more columns will fit on this page

                        'save the page
                        pages(num) = New pageDetails With {.columns = columns, .rows = 0, .startCol = pages(num).startCol}

                        'reset to record columns for next page
                        totalWidth = .Columns(i).Width 'reset 
                        columns = 1 'current column will be the first on the next page

                        'new page (also set its start indice)
                        num += 1
                        pages.Add(num, New pageDetails With {.startCol = i})
                    End If

                    'this final trigger stores the remaining columns
                    If i = .Columns.Count - 1 Then
                        'the last column

                        If pages(num).columns = 0 Then

                            'save the page
                            pages(num) = New pageDetails With {.columns = columns, .rows = 0, .startCol = pages(num).startCol}

                        End If

                    End If

                Next

                ' Keys are added as 0, 1, 2... with no gaps, so the highest key + 1 is the number
                ' of pages across.
                Me.maxPagesWide = pages.Keys.Max + 1

                num = 0

                'step 2 
                'distribute the rows down 
                Dim totalHeight As Integer
                rows = 0

                totalHeight = .Rows(0).Height + 100

                For i As Integer = 0 To .Rows.Count - 1

                    ' When a row overflows, every page in the current band gets the same row
                    ' count. A new band of maxPagesWide pages then starts at row i, and it copies
                    ' the column layout of the first band (keys 0 to maxPagesWide - 1).
                    If totalHeight + .Rows(i).Height < formHeight Then
                        'if we can fit another row on the page
                        'increment the column counter
                        totalHeight += .Rows(i).Height
                        rows += 1
                    Else
                        'no more Rows will fit on this page

                        'save the page
                        pages(num) = New pageDetails With {.columns = pages(num).columns, .rows = rows, _
                                                           .startCol = pages(num).startCol, .startRow = pages(num).startRow}

                        'update the pages for any other columns

                        For j As Integer = 1 To Me.maxPagesWide - 1
                            pages(num + j) = New pageDetails With {.columns = pages(num + j).columns, .rows = rows, _
                                                                   .startCol = pages(num + j).startCol, .startRow = pages(num).startRow}
                        Next


                        num = num + Me.maxPagesWide

                        For j As Integer = 0 To Me.maxPagesWide - 1
                            'add the remaining rows
                            pages.Add(num + j, New pageDetails With {.columns = pages(j).columns, .rows = 0, _
                                                                     .startCol = pages(j).startCol, .startRow = i})

                        Next


                        'move the remaining row
                        'to the next page
                        totalHeight = .ColumnHeadersHeight + .Rows(i).Height ' reset
                        rows = 1

                    End If
                    If i = .Rows.Count - 1 Then
                        'the last row

                        For j As Integer = 0 To Me.maxPagesWide - 1
                            If pages(num + j).rows = 0 Then
                                'save the page
                                pages(num + j) = New pageDetails With {.columns = pages(num + j).columns, .rows = rows, _
                                                                       .startCol = pages(num + j).startCol, .startRow = pages(num + j).startRow}

                            End If
                        Next

                    End If


                Next

                ' Integer division. Every band has exactly maxPagesWide pages, so this is the
                ' number of bands down.
                Me.maxPagesTall = pages.Count \ maxPagesWide

            End With
        Else


        End If

        ' Resets the editor print position, so every print or preview of a document starts at its
        ' first character.
        iFirstCharOnPage = 0

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _
           PrintDocument1.PrintPage


        Dim edit As RichTextBoxEx


        ' The bitmap flag is tested first. Both flags are cleared after a print or preview, so the
        ' next print falls through to the document editor.
        If bPrintRVPic Then
            Dim ctlBitmap As New Bitmap(frmRamViewer.dgRamViewer.Width, frmRamViewer.dgRamViewer.Height)

            frmRamViewer.dgRamViewer.DrawToBitmap(ctlBitmap, New Rectangle(0, 0, frmRamViewer.dgRamViewer.Width, frmRamViewer.dgRamViewer.Height))

            e.Graphics.DrawImage(ctlBitmap, 0, 0)
            ctlBitmap.Dispose()


        ElseIf bPrintRVTxt Then

            'Print Ram Viewer column headers and rows

            With frmRamViewer.dgRamViewer


                Dim format As New StringFormat
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Center
                format.FormatFlags = StringFormatFlags.NoClip  'Mono's printer graphics clip text drawn into a rectangle wrongly

                Dim rect As Rectangle

                Dim xOffset As Integer = .RowHeadersWidth
                Dim yOffset As Integer = 50


                ' Static keeps the next page index across PrintPage calls, because each call may
                ' draw only one page. It is reset to 0 after the last page, so the next print or
                ' preview starts again at page 0.
                Static iStartPage As Integer = 0

                For i As Integer = iStartPage To pages.Count - 1

                    rect = New Rectangle(xOffset, yOffset, .Columns(0).Width, .ColumnHeadersHeight)

                    yOffset += .ColumnHeadersHeight

                    'now draw each column header
                    For j As Integer = pages(i).startCol To pages(i).startCol + pages(i).columns - 1

                        rect = New Rectangle(xOffset, yOffset, .Columns(j).Width, .ColumnHeadersHeight)
                        'Draw the background
                        e.Graphics.FillRectangle(New SolidBrush(SystemColors.ControlLight), rect)
                        'Draw the border(make to have boarder only below each column header)
                        e.Graphics.DrawRectangle(Pens.Black, rect)
                        'draw the text
                        e.Graphics.DrawString(.Columns(j).HeaderCell.Value.ToString,
                            .Font, Brushes.Black, RichTextBoxEx.TextRect(rect, PrintDocument1), format)

                        'increment the x
                        xOffset += .Columns(j).Width 'increase the row offset...

                    Next

                    'increment the y
                    yOffset += rect.Height
                    xOffset += .RowHeadersWidth

                    'now print the rows 

                    For k As Integer = pages(i).startRow To (pages(i).startRow + pages(i).rows - 1)

                        xOffset = .RowHeadersWidth

                        For j As Integer = pages(i).startCol To pages(i).startCol + pages(i).columns - 1
                            rect = New Rectangle(xOffset, yOffset, .Columns(j).Width, .Rows(k).Height)

                            'Draw the border
                            e.Graphics.DrawRectangle(Pens.Black, rect)
                            'draw the text
                            e.Graphics.DrawString(frmRamViewer.dgRamViewer.Item(j, k).Value.ToString(),
                                .Font, Brushes.Black, RichTextBoxEx.TextRect(rect, PrintDocument1), format)

                            'increment the x
                            xOffset += .Columns(j).Width 'increase the row offset...
                        Next

                        'increment the y
                        yOffset += .Rows(k).Height

                    Next

                    ' Returning with HasMorePages set ends this page. The framework then calls
                    ' PrintPage again, and the loop resumes at iStartPage.
                    If i <> pages.Count - 1 Then
                        iStartPage = i + 1
                        e.HasMorePages = True
                        Exit Sub
                    Else
                        iStartPage = 0
                    End If

                Next
            End With


        Else

            If ActiveWindow.Type = WinType.Document Then

                edit = CTLe(ActiveWindow.Pointer).rtbEditor
                With edit
                    ' FormatRange returns the index of the first character that did not fit.
                    ' Printing continues from there while it is below TextLength.
                    iFirstCharOnPage = .FormatRange(False, e, iFirstCharOnPage, .TextLength)
                    If iFirstCharOnPage < .TextLength Then
                        ' there are more pages:
                        e.HasMorePages = True
                    Else
                        e.HasMorePages = False
                    End If
                End With

            Else

            End If

        End If

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _
            PrintDocument1.EndPrint

        ' Called for every print job, including RAM Viewer prints, after the last page; with no editor open there is none to end.
        If CTLe(iActiveDoc) IsNot Nothing Then CTLe(iActiveDoc).rtbEditor.FormatRangeDone()

        ' Menu handlers set these flags just before printing or previewing. Clearing them here
        ' keeps a RAM Viewer print from affecting the next ordinary print. A preview keeps them
        ' set so its print button prints the same report; Preview clears them when it closes.
        If e.PrintAction <> Printing.PrintAction.PrintToPreview Then
            bPrintRVPic = False
            bPrintRVTxt = False
        End If

    End Sub
#End Region

    '*********************************************************************************
    ' Find_SrcDst_Ptr(str):  
    '
    '   04.03.05  Created function (5.1.2.x).
    '   12.21.05  Modified.  Make compatible with V 32.
    '   01.07.05  More modification for V 32.
    '*********************************************************************************
    Friend Function Find_SrcDst_Ptr(ByVal strWin As String) As ACTIVEWIN
        Dim hWindow As New StartUpModule.ACTIVEWIN
        Dim iKnt As Integer
        Dim iPosn As Integer
        Dim strName As String

        With hWindow
            '==========================================================
            'Scan the label to find the file's name...
            iKnt = InStr(strWin, ": ") + 2
            ' With no name in the label, the default ACTIVEWIN is returned unchanged.
            If iKnt < strWin.Length Then
                iPosn = InStr(1, strWin, " ::")
                If iPosn > 0 Then
                    strName = Mid(strWin, iKnt, iPosn - iKnt)
                Else
                    strName = Mid(strWin, iKnt)
                End If
                ' A name holding "*" loses its last two characters, so the idle marker is removed
                ' before the lookup.
                If InStrRev(strName, "*") > 0 Then 'If ANSI COMM has been idle for an interval...
                    strName = Mid(strName, 1, strName.Length - 2)
                End If

                hWindow = FindWindow(strName)

            End If
        End With

        Return (hWindow)

    End Function


    '*********************************************************************************
    ' FindWindow(): Get the window's index and set the window's pointer to it's resident
    '   active window array...
    '
    '   04.03.05  Created function (5.1.2.x).
    '   12.21.05  Modified.  Get the window type so this function can return a
    '             value for the pointer.to the active window array that is specific 
    '             to a document, ANSI and BINARY windows.  Make compatible with V 32.
    '*********************************************************************************
    Friend Function FindWindow(ByVal strWin As String) As ACTIVEWIN
        Dim hWindow As New StartUpModule.ACTIVEWIN

        Dim strName As String
        Dim iWin As Integer
        Dim iWindowCt As Integer

        With hWindow
            iWindowCt = StartUpModule.WindowCt
            ' Windows is searched from index 1 to WindowCt. The first window whose name matches
            ' exactly wins. With no match, the returned ACTIVEWIN keeps its default values.
            For iWin = 1 To iWindowCt
                strName = StartUpModule.Windows(iWin).Name
                If strName = strWin Then
                    'Set pointer to the Active Window array
                    'to make it generic....
                    .Pointer = StartUpModule.Windows(iWin).Pointer
                    .WinPtr = iWin
                    .Type = StartUpModule.Windows(iWin).Type
                    'Set the name...
                    .Name = strName
                    Exit For
                End If
            Next
        End With
        Return (hWindow)

    End Function

#Region " Command Buttons "

    '*************************************************************************
    'Upload(sender, e): Initiates either an upload of a document to a COMM or 
    '   an upload of a File to something/anything.
    '
    '   12.21.05
    '***********************************************************************
    Private Sub Upload(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim hyWin As New StartUpModule.ACTIVEWIN
        Dim strText As String
        Dim iFromPos As Integer
        Dim iToPos As Integer

        ' The transfer fields are cleared first, so values from an earlier transfer never reach
        ' frmUpDnLoad.
        StartUpModule.strFrom = ""
        StartUpModule.strTo = ""
        strText = sender.text

        ' bUpLd marks the direction of the transfer for frmUpDnLoad; Download sets it False.
        StartUpModule.bUpLd = True
        iFromPos = InStr(strText, "From: ")
        iToPos = InStr(strText, "To: ")
        ' "From: " is tested before "To: ", so a label holding both is treated as a From label.
        If iFromPos > 0 Then

            hyWin = Find_SrcDst_Ptr(strText)
            StartUpModule.iActvCom = hyWin.Pointer
            StartUpModule.strFrom = hyWin.Name
            'WHICEVA JUS SELECTED. MUST BE A DOCUMENT BECAUSE 
            'IT CAME FROM THE TERMINAL!!!
            StartUpModule.strTo = StartUpModule.NE(iActiveDoc).Text
            StartUpModule.iActvDoc = StartUpModule.iActiveDoc
        ElseIf iToPos > 0 Then
            If InStr(iToPos, strText, "File...") > 0 Then
                'A FILE has been selected as a destination...
                If StartUpModule.drGet_File(FILEIO.UPLOAD, FIPRPS.FILE, StartUpModule.strSrcDestFile) = DialogResult.Yes Then
                    StartUpModule.strFrom = StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Window.Name
                Else
                    ' If the file dialog is cancelled, the method returns without opening the
                    ' transfer dialog.
                    Exit Sub
                End If
            Else
                hyWin = Find_SrcDst_Ptr(strText)
                StartUpModule.iActvDoc = hyWin.Pointer
                StartUpModule.strTo = hyWin.Name
            End If
            StartUpModule.strFrom = StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Window.Name
            StartUpModule.iActvCom = StartUpModule.iActiveCom
        End If

        frmUpDnLoad.ShowDialog(Me)

    End Sub


    '*************************************************************************************
    'Download(sender, e): Initiates the transfer of something/anything to a document or
    '   file or to something coming back to something...(5.1.2.x); 02.08.03 for V 32.
    '
    '   02.04.03  Created sub 
    '   07.22.03  Rename in anticipation of release 5.
    '   12.22.05  Modified.  Make compatible with V 32.
    '*************************************************************************************
    Private Sub Download(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim hyWin As New StartUpModule.ACTIVEWIN
        Dim strText As String
        Dim iFromPos As Integer
        Dim iToPos As Integer

        StartUpModule.strFrom = ""
        StartUpModule.strTo = ""
        strText = sender.text

        StartUpModule.bUpLd = False
        iFromPos = InStr(strText, "From: ")
        iToPos = InStr(strText, "To: ")
        ' A label holding "File..." after "From: " picks a file as the source. Any other From
        ' label names a window, and the roles of document and port depend on whether the active
        ' window is a COMM window.
        If InStr(strText, "From: ") > 0 Then 'From File was selected
            '==============================================================================
            If InStr(iFromPos, strText, "File...") > 0 Then
                'The user chose to download a FILE...
                If StartUpModule.drGet_File(FILEIO.DOWNLOAD, FIPRPS.FILE, StartUpModule.strSrcDestFile) = DialogResult.Yes Then
                    StartUpModule.strTo = StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Window.Name
                    StartUpModule.iActvCom = StartUpModule.iActiveCom
                Else
                    ' If the file dialog is cancelled, no transfer dialog is shown.
                    Exit Sub
                End If
            Else
                If StartUpModule.ActiveWindow.Type = WinType.COMM Then
                    hyWin = Find_SrcDst_Ptr(strText)
                    StartUpModule.strFrom = hyWin.Name
                    StartUpModule.iActvDoc = hyWin.Pointer
                    StartUpModule.strTo = StartUpModule.ANSI_Win(StartUpModule.iActiveCom).Window.Name
                    StartUpModule.iActvCom = StartUpModule.iActiveCom
                Else
                    StartUpModule.strFrom = StartUpModule.ActiveWindow.Name
                    hyWin = Find_SrcDst_Ptr(strText)
                    StartUpModule.strTo = hyWin.Name
                    StartUpModule.iActvCom = hyWin.Pointer
                    StartUpModule.iActvDoc = StartUpModule.iActiveDoc
                End If
            End If
        ElseIf InStr(strText, "To: ") > 0 Then
            hyWin = Find_SrcDst_Ptr(strText)
            StartUpModule.iActvCom = hyWin.Pointer
            StartUpModule.strTo = hyWin.Name
            StartUpModule.strFrom = StartUpModule.ActiveWindow.Name
            StartUpModule.iActvDoc = StartUpModule.iActiveDoc
        End If

        frmUpDnLoad.ShowDialog(Me)

    End Sub


#End Region

End Class
