''' <summary>
''' Restores three list column widths from settings on load and saves them back on close. Picking a
''' folder stores it as the last folder and lists it; a change to the filter or to the date checkbox
''' lists the current folder again. A selection change updates the count and then, deferred through
''' BeginInvoke, previews the first selected file. Each item's Tag keeps its name on disk, while its
''' Text can show a previewed new name.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ColumnHeader1.Width = My.Settings.colonna1
        ColumnHeader2.Width = My.Settings.colonna2
        ColumnHeader3.Width = My.Settings.colonna3
        ' Setting the index raises Filtro_Changed, which lists files only if TextBox1 already
        ' holds a folder.
        ComboBox2.SelectedIndex = 0
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.colonna1 = ColumnHeader1.Width
        My.Settings.colonna2 = ColumnHeader2.Width
        My.Settings.colonna3 = ColumnHeader3.Width
    End Sub

    Private Sub cmdCartella_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCartella.Click
        ' If the dialog is cancelled, the box and the setting are left as they were.
        FolderBrowserDialog1.SelectedPath = My.Settings.lastfolder
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.lastfolder = TextBox1.Text
            getListFolderFile(TextBox1.Text)
        End If
    End Sub

    Private Sub Filtro_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox2.SelectedIndexChanged, CheckBoxData.CheckedChanged
        If TextBox1.Text <> "" Then getListFolderFile(TextBox1.Text)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.SelectedIndexChanged
        contaSelez()
        ' Under Mono, setting ImageLocation while a load is running throws, and getListFolderFile
        ' sets it itself right after it selects the first item: the preview waits for that.
        BeginInvoke(New MethodInvoker(AddressOf mostraAnteprima))
    End Sub

    Private Sub mostraAnteprima()
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' The path is built from Tag so a previewed Text never breaks it; for example, folder
        ' C:\foto and Tag a.jpg give C:\foto\a.jpg.
        Dim percorso As String = TextBox1.Text & "\" & ListView1.SelectedItems(0).Tag
        ' Assigning only when the path differs avoids starting a second load of the same file.
        If PictureBox1.ImageLocation <> percorso Then PictureBox1.ImageLocation = percorso
    End Sub

    Private Sub cmdAnteprima_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnteprima.Click
        previewFile(txtNome.Text, txtConta.Text, numZeri.Value)
    End Sub

    Private Sub cmdUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUndo.Click
        For Each oItemLst As ListViewItem In ListView1.Items
            ' Copying each Tag into its Text drops every previewed name at once.
            oItemLst.Text = oItemLst.Tag
        Next
        ' Once the previews are gone there is nothing left to rename or undo until the next
        ' preview.
        cmdUndo.Enabled = False
        cmdDone.Enabled = False
    End Sub

    Private Sub cmdDone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDone.Click
        renameFile()
    End Sub
End Class
