<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What every test needs: the program's own main window, its boxes closed, and a folder of images.
Friend Module Aiuto

    Friend Function Finestra() As WindowsApplication1.frmMain
        Finestra = WindowsApplication1.My.MyProject.Forms.frmMain
        Finestra.Show()
    End Function

    ' Runs azione; each box it opens is closed through its default button. Returns their captions.
    Friend Function Modale(ByVal azione As Action) As List(Of String)
        Finestra()
        Dim titoli As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o.AcceptButton IsNot Nothing).ToList()
                                   titoli.Add(f.Text)
                                   f.AcceptButton.PerformClick()
                               Next
                           End Sub
        t.Start()
        azione()
        Application.DoEvents()
        t.Dispose()
        Return titoli
    End Function

    ' Makes a folder with a copy of data/exif.jpg under each name and opens it with the folder button.
    Friend Function Apri(ByVal ParamArray nomi() As String) As String
        Dim cartella = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(cartella)
        For Each nome In nomi
            File.Copy(Path.Combine("data", "exif.jpg"), Path.Combine(cartella, nome))
        Next
        WindowsApplication1.My.Settings.lastfolder = cartella
        Assert.Empty(Modale(AddressOf Finestra().cmdCartella.PerformClick).Skip(1))
        Return cartella
    End Function

    Friend Function Nomi() As String()
        Return Finestra().ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ' The Tags: each item's name on disk, whatever its preview shows.
    Friend Function NomiSulDisco() As String()
        Return Finestra().ListView1.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).ToArray()
    End Function

    Friend Sub Seleziona(ByVal ParamArray indici() As Integer)
        For Each item As ListViewItem In Finestra().ListView1.Items
            item.Selected = indici.Contains(item.Index)
        Next
        Application.DoEvents()
    End Sub
End Module
