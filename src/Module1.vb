' Drives a batch file-renaming form through three steps on frmMain's controls. getListFolderFile
' fills ListView1 with a folder's files, and each row's Tag holds the name on disk. previewFile
' writes proposed names into the Text of the selected rows, built from a base name, a counter
' padded by getZeri and the extension from getExstension. renameFile then renames each file whose
' Text differs from its Tag and reloads the list. renameFile and the image preview take the folder
' from TextBox1, and the listing and the renaming share the progress bar and the status label.
' Option Strict Off lets the counter travel as a String yet be compared and incremented as a
' number.
Option Strict Off
Option Explicit On

Module Module1

    ''' <summary>
    ''' Rebuilds the list from the given folder. Each row's Text and Tag both start as the bare file
    ''' name, followed by a date column and a size column. It then selects the first row and shows
    ''' its image. The image path is built from TextBox1.Text, not from curPathFolder, so the two
    ''' must name the same folder for the preview to match.
    ''' </summary>
    Public Sub getListFolderFile(ByVal curPathFolder As String)
        Dim vExstension() As String
        Dim myFile As String
        Dim i As Short
        Dim oListViewItem As ListViewItem
        Dim oFileInfo As System.IO.FileInfo
        Dim picSize As Single
        Dim AllFile As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        ReDim vExstension(0)

        ' Index 0 limits the search to four image patterns and index 1 allows every file. Any
        ' other index keeps the one-element array from the ReDim above.
        Select Case frmMain.ComboBox2.SelectedIndex
            Case 0
                ReDim vExstension(3)
                vExstension(0) = "*.jpg"
                vExstension(1) = "*.tiff"
                vExstension(2) = "*.bmp"
                vExstension(3) = "*.gif"
            Case 1
                ReDim vExstension(0)
                vExstension(0) = "*.*"
        End Select

        frmMain.ListView1.Items.Clear()

        frmMain.ToolStripProgressBar1.Visible = True
        ' renameFile sets its own Maximum; the listing counts in percent.
        frmMain.ToolStripProgressBar1.Maximum = 100

        frmMain.PictureBox1.Image = Nothing

        ' Only the top level is searched; subfolders are not entered.
        AllFile = My.Computer.FileSystem.GetFiles(curPathFolder, FileIO.SearchOption.SearchTopLevelOnly, vExstension)

        For i = 0 To AllFile.Count - 1
            ' A failure for one file skips the rest of its columns and moves on to the next file.
            ' The row is added before the date and size are read, so a failing file can stay in
            ' the list with fewer columns.
            Try

                myFile = My.Computer.FileSystem.GetName(AllFile.Item(i))

                oListViewItem = frmMain.ListView1.Items.Add(myFile)
                ' Tag keeps the name on disk. previewFile writes proposed names into Text, and
                ' renameFile renames wherever the two differ.
                oListViewItem.Tag = myFile
                oFileInfo = My.Computer.FileSystem.GetFileInfo(AllFile.Item(i))

                ' When CheckBoxData is ticked, the date column comes from the image's EXIF
                ' digitized time instead of the file's creation time.
                If frmMain.CheckBoxData.Checked = False Then
                    oListViewItem.SubItems.Add(CStr(oFileInfo.CreationTime))
                Else
                    Dim oExif As ExifWorks
                    oExif = New ExifWorks(AllFile.Item(i))
                    oListViewItem.SubItems.Add(CStr(oExif.DateTimeDigitized))
                    oExif.Dispose()
                End If

                ' Size in thousands of bytes, truncated: 2,345,678 bytes gives 2345.678, and Int
                ' then makes it 2345.
                picSize = oFileInfo.Length / 1000
                picSize = Int(picSize)
                oListViewItem.SubItems.Add(FormatNumber(picSize, "0.000") & " Kb")
                ' Percent of files done: with 5 files, i = 2 gives 2 / 4 * 100 = 50.
                frmMain.ToolStripProgressBar1.Value = ((i / (AllFile.Count - 1)) * 100)

            Catch ex As Exception
                Exit Try
            End Try
        Next

        frmMain.ToolStripProgressBar1.Value = 0

        frmMain.ToolStripProgressBar1.Visible = False

        Try

            ' Uses the count of files found, not of rows added. The first row is selected so that
            ' previewFile has something to act on and its image is shown.
            If AllFile.Count = 0 Then
                frmMain.ToolStripStatusLabel1.Text = "Nessun file nella cartella"
            ElseIf AllFile.Count = 1 Then
                frmMain.ListView1.Items(0).Selected = True
                frmMain.ToolStripStatusLabel1.Text = "Trovato un file nella cartella"
                frmMain.PictureBox1.ImageLocation = frmMain.TextBox1.Text & "\" & frmMain.ListView1.SelectedItems(0).Tag
            ElseIf AllFile.Count > 1 Then
                frmMain.ListView1.Items(0).Selected = True
                frmMain.ToolStripStatusLabel1.Text = "Trovati " & CStr(AllFile.Count) & " file nella cartella"
                frmMain.PictureBox1.ImageLocation = frmMain.TextBox1.Text & "\" & frmMain.ListView1.SelectedItems(0).Tag
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Leggi elenco file")
        End Try

    End Sub
    ''' <summary>
    ''' Writes proposed names into the Text of each selected row and leaves the Tags and the disk
    ''' untouched; renameFile applies them. newCount arrives as text, is turned into a number with
    ''' Val and is padded by getZeri before each use.
    ''' </summary>
    Public Sub previewFile(ByVal newName As String, ByVal newCount As String, ByVal nzeri As Short)

        On Error GoTo analisi

        Dim strRinomina As String
        Dim oItemLst As ListViewItem

        ' Restores every row to its name on disk first, so each preview starts from the originals
        ' and rows no longer selected lose earlier proposals.
        For Each oItemLst In frmMain.ListView1.Items
            oItemLst.Text = oItemLst.Tag
        Next

        ' Each of these nine checks rejects a character that Windows file names cannot hold,
        ' before any proposed name is written.
        If InStr(1, newName, "\") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, "/") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, ":") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, "*") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, "?") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, """") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, "<") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, ">") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        If InStr(1, newName, "|") <> 0 Then
            MsgBox("Non sono ammessi i caratteri  \/:*?""<>|", MsgBoxStyle.Critical, "Rinomina file")
            Exit Sub
        End If

        ' Val keeps the leading number and drops the rest, so "12abc" becomes "12" and "" becomes
        ' "0", which the check below refuses.
        newCount = Val(newCount)

        If frmMain.ListView1.SelectedItems.Count = 0 Then
            MsgBox("Nessuna stringa da rinominare", MsgBoxStyle.Exclamation, "Rinomina file")
            frmMain.cmdUndo.Enabled = False
            frmMain.cmdDone.Enabled = False
            Exit Sub
        End If


        ' An empty name is allowed only with RadioButton4, whose names are built from the counter
        ' alone.
        If newName = "" And (frmMain.RadioButton4.Checked = False) Then
            MsgBox("Inserire un nome", MsgBoxStyle.Exclamation, "Rinomina file")
            frmMain.cmdUndo.Enabled = False
            frmMain.cmdDone.Enabled = False
            Exit Sub
        End If

        If newCount < 1 Then
            MsgBox("Inserire un valore per il conteggio", MsgBoxStyle.Exclamation, "Rinomina file")
            frmMain.cmdUndo.Enabled = False
            frmMain.cmdDone.Enabled = False
            Exit Sub
        End If

        ' RadioButton1 drops the old name and RadioButton4 keeps only the counter. With rbDopo,
        ' RadioButton2 puts the new text before the old name and RadioButton3 puts it after;
        ' rbPrima mirrors both and puts the counter first. If neither rbDopo nor rbPrima is
        ' checked, the row keeps its name on disk while the counter still advances.
        If frmMain.RadioButton1.Checked = True Then
            For Each oItemLst In frmMain.ListView1.SelectedItems
                ' Example: newName "img", newCount "8", nzeri 2, rbDopo, rows "a.JPG" and "b.jpg".
                ' getZeri gives "008" and the row becomes "img008.jpg". The counter then goes to
                ' 9, and the next row becomes "img009.jpg".
                newCount = getZeri(newCount, nzeri)
                If frmMain.rbDopo.Checked = True Then
                    oItemLst.Text = newName & newCount & getExstension(oItemLst.Tag)
                Else
                    If frmMain.rbPrima.Checked = True Then
                        oItemLst.Text = newCount & newName & getExstension(oItemLst.Tag)
                    End If
                End If
                ' The padded text is read back as a number, so the padding never carries into the
                ' next value.
                newCount = CDbl(newCount) + 1
            Next
        ElseIf frmMain.RadioButton2.Checked = True Then
            For Each oItemLst In frmMain.ListView1.SelectedItems
                ' Drops the extension that getExstension gives, so "photo.jpg" becomes "photo" and
                ' "photo.tiff" becomes "photo". The extension is added back later through getExstension.
                strRinomina = Mid(oItemLst.Tag, 1, Len(oItemLst.Tag) - Len(getExstension(oItemLst.Tag)))
                newCount = getZeri(newCount, nzeri)
                If frmMain.rbDopo.Checked = True Then
                    oItemLst.Text = newName & strRinomina & newCount & getExstension(oItemLst.Tag)
                Else
                    If frmMain.rbPrima.Checked = True Then
                        oItemLst.Text = newCount & strRinomina & newName & getExstension(oItemLst.Tag)
                    End If
                End If
                newCount = CDbl(newCount) + 1
            Next
        ElseIf frmMain.RadioButton3.Checked = True Then
            For Each oItemLst In frmMain.ListView1.SelectedItems
                strRinomina = Mid(oItemLst.Tag, 1, Len(oItemLst.Tag) - Len(getExstension(oItemLst.Tag)))
                newCount = getZeri(newCount, nzeri)
                If frmMain.rbDopo.Checked = True Then
                    oItemLst.Text = strRinomina & newName & newCount & getExstension(oItemLst.Tag)
                Else
                    If frmMain.rbPrima.Checked = True Then
                        oItemLst.Text = newCount & newName & strRinomina & getExstension(oItemLst.Tag)
                    End If
                End If
                newCount = CDbl(newCount) + 1
            Next
        ElseIf frmMain.RadioButton4.Checked = True Then
            For Each oItemLst In frmMain.ListView1.SelectedItems
                strRinomina = Mid(oItemLst.Tag, 1, Len(oItemLst.Tag) - Len(getExstension(oItemLst.Tag)))
                newCount = getZeri(newCount, nzeri)
                If frmMain.rbDopo.Checked = True Then
                    oItemLst.Text = newCount & getExstension(oItemLst.Tag)
                Else
                    If frmMain.rbPrima.Checked = True Then
                        oItemLst.Text = newCount & getExstension(oItemLst.Tag)
                    End If
                End If
                newCount = CDbl(newCount) + 1
            Next
        End If

        ' The apply and undo buttons are enabled only after a preview succeeds. The selection,
        ' name and counter checks above disable them.
        frmMain.cmdUndo.Enabled = True
        frmMain.cmdDone.Enabled = True

fine:
        Exit Sub

' Any runtime error shows its message and leaves the sub; rows already rewritten keep their
' proposed names.
analisi:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Rinomina file")
        Resume fine

    End Sub

    ''' <summary>
    ''' Applies the preview: renames every row whose Text differs from its Tag, counts the renames,
    ''' reports the count and reloads the list, which also brings back the percent-based progress
    ''' bar.
    ''' </summary>
    Public Sub renameFile()

        On Error GoTo analisi
        Dim nomeFile As String
        Dim dirFile As String
        Dim Count As Short
        Dim i As Short
        Dim n As Short

        frmMain.ToolStripProgressBar1.Visible = True

        Count = 0
        i = 0
        Count = frmMain.ListView1.Items.Count - 1

        ' Here the bar counts rows, one step per row index.
        frmMain.ToolStripProgressBar1.Maximum = Count

        For n = 0 To Count

            ' Rows never previewed, or previewed back to their own name, have Text equal to Tag
            ' and are skipped.
            If frmMain.ListView1.Items(n).Tag <> frmMain.ListView1.Items(n).Text Then
                i = i + 1
                ' Only the source path takes the folder, because RenameFile expects the new name
                ' without a path.
                dirFile = frmMain.TextBox1.Text & "\" & frmMain.ListView1.Items(n).Tag
                nomeFile = frmMain.ListView1.Items(n).Text
                ' Renames go in list order. If one fails, for example because the target name is
                ' already taken, the handler shows the message and stops. Earlier renames stay on
                ' disk and their Tags take the new names, so a retry renames only the rest.
                My.Computer.FileSystem.RenameFile(dirFile, nomeFile)
                frmMain.ListView1.Items(n).Tag = nomeFile
            End If

            frmMain.ToolStripProgressBar1.Value = n

        Next

        Select Case i
            Case 0
                MsgBox("Nessun file rinominato", MsgBoxStyle.Information)
            Case 1
                MsgBox("Rinominato 1 file", MsgBoxStyle.Information)
            Case Else
                MsgBox("Rinominati " & CStr(i) & " file", MsgBoxStyle.Information)
        End Select

        ' Reloading rebuilds the rows from disk so Text and Tag agree again. The buttons are then
        ' disabled until the next preview.
        getListFolderFile(frmMain.TextBox1.Text)
        frmMain.cmdUndo.Enabled = False
        frmMain.cmdDone.Enabled = False

        frmMain.ToolStripProgressBar1.Visible = False

fine:
        Exit Sub

' On failure the bar is hidden here, because the normal path that hides it is skipped.
analisi:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Rinomina file")
        frmMain.ToolStripProgressBar1.Visible = False
        Resume fine

    End Sub

    ''' <summary>
    ''' Left-pads the counter text with zeros to nzeri + 1 characters: nzeri 4 turns "25" into
    ''' "00025", and nzeri 2 turns "7" into "007". Text already that long or longer passes through
    ''' unchanged, and so does any text when nzeri is outside 1 to 4.
    ''' </summary>
    Public Function getZeri(ByVal suffisso As String, ByVal nzeri As Integer)

        On Error GoTo analisi

        Select Case nzeri
            Case 4
                Select Case Len(suffisso)
                    Case 1
                        suffisso = "0000" & suffisso
                    Case 2
                        suffisso = "000" & suffisso
                    Case 3
                        suffisso = "00" & suffisso
                    Case 4
                        suffisso = "0" & suffisso
                End Select
            Case 3
                Select Case Len(suffisso)
                    Case 1
                        suffisso = "000" & suffisso
                    Case 2
                        suffisso = "00" & suffisso
                    Case 3
                        suffisso = "0" & suffisso
                End Select
            Case 2
                Select Case Len(suffisso)
                    Case 1
                        suffisso = "00" & suffisso
                    Case 2
                        suffisso = "0" & suffisso
                End Select
            Case 1
                Select Case Len(suffisso)
                    Case 1
                        suffisso = "0" & suffisso
                End Select
        End Select

        Return suffisso

fine:
        Exit Function

analisi:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Conta gli zeri")
        Resume fine

    End Function

    ''' <summary>
    ''' Reports in the status bar how many rows are selected. An empty list is reported first,
    ''' whatever the selection.
    ''' </summary>
    Public Sub contaSelez()

        On Error GoTo analisi


        If frmMain.ListView1.Items.Count = 0 Then
            frmMain.ToolStripStatusLabel1.Text = "Nessuna immagine in elenco"
            Exit Sub
        End If

        Select Case frmMain.ListView1.SelectedItems.Count
            Case 1
                frmMain.ToolStripStatusLabel1.Text = "Selezionato un file"
            Case Is > 1
                frmMain.ToolStripStatusLabel1.Text = "Selezionati " & CStr(frmMain.ListView1.SelectedItems.Count) & " file"
            Case 0
                frmMain.ToolStripStatusLabel1.Text = "Nessun file selezionato"

        End Select

fine:
        Exit Sub

analisi:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Conta file selezionati")
        Resume fine

    End Sub

    ''' <summary>
    ''' Returns the text from the last dot to the end, in lower case, by growing a suffix from the
    ''' right until it meets a dot. "Photo.JPG" builds "G", "PG" and "JPG", then meets the dot and
    ''' returns ".jpg". A name without a dot comes back whole in lower case, and a name ending in a
    ''' dot gives ".".
    ''' </summary>
    Public Function getExstension(ByVal nameFile As String)

        On Error GoTo analisi
        Dim i As Short
        Dim f As String

        For i = 1 To Len(nameFile)

            If Mid(Right(nameFile, i), 1, 1) <> "." Then
                f = Right(nameFile, i)
            Else
                f = "." & f
                Exit For
            End If

        Next

        Return LCase(f)

fine:
        Exit Function

analisi:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Estrai estensione")
        Resume fine

    End Function

    ''' <summary>
    ''' Opens the image and, for each property item, shows two message boxes: its index, then its
    ''' value bytes read as ASCII text. Only ArgumentException is caught, which Bitmap raises when
    ''' the file cannot be opened as an image.
    ''' </summary>
    Private Sub ShowPropertyItems(ByVal myImage As String)
        Try
            ' Create an Image object.
            Dim myImageFile As System.Drawing.Image
            myImageFile = New System.Drawing.Bitmap(myImage)

            ' Get the PropertyItems property from the image.
            Dim myPropertyItems As System.Drawing.Imaging.PropertyItem() = _
                         myImageFile.PropertyItems
            Dim StringProperty As New System.Text.ASCIIEncoding

            Dim count As Integer
            count = 0
            For Each myPropertyItem As System.Drawing.Imaging.PropertyItem In myPropertyItems

                MsgBox("Property Item " + count.ToString)
                MsgBox(StringProperty.GetString(myPropertyItems(count).Value))

                count = count + 1
            Next myPropertyItem

        Catch myArgumentException As ArgumentException

            ' Inform the user.
            MessageBox.Show("There was an error. Make sure the path to the image file is valid.")
        End Try

    End Sub

End Module
