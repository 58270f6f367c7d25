''' <summary>
''' The tests drive the program's own shared main window through the Aiuto helpers. Apri fills a
''' temporary folder with copies of one EXIF image and opens it, Seleziona selects items, and Modale
''' closes any box a click raises and returns the box captions. The tests cover the listing filters,
''' the size and date columns, the selection count, the four rename patterns, undo, renaming on
''' disk, refusal of bad input, and column widths kept across runs. All tests share one window and
''' its settings, so several tests put radio buttons or the filter back as they were.
''' </summary>
Public Class frmMainTest

    <Fact>
    Public Sub ElencaLaCartellaConOgniFiltro()
        Dim f = Finestra()
        Dim cartella = Apri("a.jpg", "b.gif", "c.png")
        Assert.Equal(cartella, f.TextBox1.Text)
        Assert.Equal(cartella, WindowsApplication1.My.Settings.lastfolder)
        ' Filter 0 leaves the png out; sorting makes the check independent of the listing order.
        Assert.Equal({"a.jpg", "b.gif"}, Nomi().OrderBy(Function(n) n))
        Assert.Equal("Trovati 2 file nella cartella", f.ToolStripStatusLabel1.Text)
        Dim primo = f.ListView1.Items(0)
        ' With the EXIF box unchecked, the date column shows the file's creation time as CStr
        ' formats it.
        Assert.Equal(CStr(File.GetCreationTime(Path.Combine(cartella, primo.Tag))), primo.SubItems(1).Text)
        Assert.Equal(cartella & "\" & primo.Tag, f.PictureBox1.ImageLocation)

        ' Filter 1 adds the png.
        f.ComboBox2.SelectedIndex = 1
        Assert.Equal(3, f.ListView1.Items.Count)
        Assert.Equal("Trovati 3 file nella cartella", f.ToolStripStatusLabel1.Text)
        f.ComboBox2.SelectedIndex = 0

        Apri("solo.bmp")
        ' One file and an empty folder each get their own status wording.
        Assert.Equal("Trovato un file nella cartella", f.ToolStripStatusLabel1.Text)
        Apri()
        Assert.Equal("Nessun file nella cartella", f.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Public Sub DimensioneInMigliaiaDiByte()
        Dim cartella = Apri("a.jpg")
        Dim dati = File.ReadAllBytes(Path.Combine("data", "exif.jpg"))
        ' 123999 bytes must show as 123 Kb, that is whole thousands cut down: dividing by 1024
        ' would give 121, and rounding would give 124.
        Array.Resize(dati, 123999)
        File.WriteAllBytes(Path.Combine(cartella, "a.jpg"), dati)
        ' Switching the filter away and back lists the folder again, so the new size is read.
        Finestra().ComboBox2.SelectedIndex = 1
        Finestra().ComboBox2.SelectedIndex = 0
        Assert.Equal("123 Kb", Finestra().ListView1.Items(0).SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub DataDallExif()
        Dim f = Finestra()
        Apri("a.jpg")
        f.CheckBoxData.Checked = True
        ' The expected value is the EXIF digitized time of data/exif.jpg, not the file's creation
        ' time.
        Assert.Equal(CStr(#3/4/2021 5:06:07 AM#), f.ListView1.Items(0).SubItems(1).Text)
        f.CheckBoxData.Checked = False
    End Sub

    <Fact>
    Public Sub ContaISelezionatiEMostraIlFile()
        Dim f = Finestra()
        Dim cartella = Apri("a.jpg", "b.jpg", "c.jpg")
        Seleziona(1, 2)
        Assert.Equal("Selezionati 2 file", f.ToolStripStatusLabel1.Text)
        ' With items 1 and 2 selected, the preview shows item 1, the first selected.
        Assert.Equal(cartella & "\" & f.ListView1.Items(1).Tag, f.PictureBox1.ImageLocation)
        Seleziona(2)
        Assert.Equal("Selezionato un file", f.ToolStripStatusLabel1.Text)
        Seleziona()
        Assert.Equal("Nessun file selezionato", f.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Public Sub AnteprimaNeiQuattroModelli()
        Dim f = Finestra()
        Apri("a.jpg", "b.jpg", "c.tiff")
        Seleziona(0, 2)
        ' Both helpers read Tag, so they still give the name on disk after a preview has changed
        ' Text.
        Dim vecchio = Function(i As Integer) Path.GetFileNameWithoutExtension(f.ListView1.Items(i).Tag)
        Dim estensione = Function(i As Integer) Path.GetExtension(f.ListView1.Items(i).Tag)
        f.txtNome.Text = "x"
        f.txtConta.Text = "9"
        ' Counter 9 is expected as 009, and the next selected file gets 010.
        f.numZeri.Value = 2
        ' {0} the old name, {1} the counter, for the counter after and before.
        For Each caso In {(f.RadioButton1, "x{1}", "{1}x"), (f.RadioButton2, "x{0}{1}", "{1}{0}x"),
                          (f.RadioButton3, "{0}x{1}", "{1}x{0}"), (f.RadioButton4, "{1}", "{1}")}
            caso.Item1.Checked = True
            For Each dopo In {True, False}
                f.rbDopo.Checked = dopo
                f.rbPrima.Checked = Not dopo
                Assert.Empty(Modale(AddressOf f.cmdAnteprima.PerformClick))
                Dim modello = If(dopo, caso.Item2, caso.Item3)
                ' Only the selected items 0 and 2 are renamed, each keeping its own extension,
                ' including .tiff; item 1 keeps its name on disk.
                Assert.Equal({String.Format(modello, vecchio(0), "009") & estensione(0), f.ListView1.Items(1).Tag,
                              String.Format(modello, vecchio(2), "010") & estensione(2)}, Nomi())
            Next
        Next
        ' A valid preview leaves Done enabled.
        Assert.True(f.cmdDone.Enabled)
        f.RadioButton1.Checked = True
        f.rbDopo.Checked = True
    End Sub

    <Fact>
    Public Sub AnnullaRiportaINomiSulDisco()
        Dim f = Finestra()
        Apri("a.jpg", "b.jpg")
        Seleziona(0, 1)
        f.txtNome.Text = "x"
        Modale(AddressOf f.cmdAnteprima.PerformClick)
        ' The preview changes only Text; the Tags still hold the names on disk.
        Assert.NotEqual(NomiSulDisco(), Nomi())
        f.cmdUndo.PerformClick()
        Assert.Equal(NomiSulDisco(), Nomi())
        Assert.False(f.cmdUndo.Enabled)
        Assert.False(f.cmdDone.Enabled)
    End Sub

    <Fact>
    Public Sub RinominaSulDiscoERileggeLElenco()
        Dim f = Finestra()
        Dim cartella = Apri("a.jpg", "b.jpg", "c.jpg")
        Seleziona(0, 1)
        f.txtNome.Text = "foto"
        f.txtConta.Text = "1"
        f.numZeri.Value = 1
        Modale(AddressOf f.cmdAnteprima.PerformClick)
        Dim attesi = Nomi()
        ' Renaming raises exactly one box.
        Assert.Equal(1, Modale(AddressOf f.cmdDone.PerformClick).Count)
        Assert.Equal(attesi.OrderBy(Function(n) n), Directory.GetFiles(cartella).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Assert.Equal(attesi.OrderBy(Function(n) n), Nomi().OrderBy(Function(n) n))
        ' The folder is listed again after renaming, so each Tag now matches its Text.
        Assert.Equal(Nomi(), NomiSulDisco())
        Assert.False(f.cmdDone.Enabled)
    End Sub

    <Fact>
    Public Sub AnteprimaRifiutaIDatiSbagliati()
        Dim f = Finestra()
        Apri("a.jpg", "b.jpg")
        ' The cases are a name containing a slash, an empty name, a counter that is not a number,
        ' and no selection; each must raise a box captioned Rinomina file and change nothing.
        For Each dati In {({0}, "a/b", "1"), ({0}, "", "1"), ({0}, "x", "abc"), (New Integer() {}, "x", "1")}
            Seleziona(dati.Item1)
            f.txtNome.Text = dati.Item2
            f.txtConta.Text = dati.Item3
            Assert.Equal({"Rinomina file"}, Modale(AddressOf f.cmdAnteprima.PerformClick))
            Assert.Equal(NomiSulDisco(), Nomi())
            Assert.False(f.cmdDone.Enabled)
        Next
        ' Only the counter alone takes an empty name.
        Seleziona(0)
        f.RadioButton4.Checked = True
        f.txtNome.Text = ""
        Assert.Empty(Modale(AddressOf f.cmdAnteprima.PerformClick))
        Assert.Equal("01.jpg", Nomi(0))
        f.RadioButton1.Checked = True
    End Sub

    <Fact>
    Public Sub LeColonneTornanoAllAvvio()
        Dim f = Finestra()
        f.ColumnHeader2.Width = 123
        f.Close()
        Assert.Equal("123", WindowsApplication1.My.Settings.colonna2)
        ' Finestra then yields a new window whose Load reads the saved width back.
        Assert.Equal(123, Finestra().ColumnHeader2.Width)
    End Sub
End Class
