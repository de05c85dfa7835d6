' R2, R7, R11: the document's genes, notes and file handling.
Public Class DocumentTests

    <Fact>
    Public Sub SaveThenOpenKeepsGenesNotesListsAndScaleMode()
        ' Save on a new, untitled file asks the host for a name, and this filename is the answer.
        Dim Host As New TestHost With {.SaveFilename = TestHost.TempFile("rest")}
        Dim Saved As New Document(Host)
        Saved.FileDocument.NewFile()
        For Each Item As Gene In TestHost.KnownGenes()
            ' Adds copies of the two known genes: a reference gene REF and a target gene TRG.
            Saved.Genes.Add(Item.Clone())
        Next
        Saved.Genes(1).UserEfficiency = 0.9
        Saved.Genes(1).StandardCps.Add(3, 22.5)
        Saved.Genes(1).StandardConcentrations.Add(3, 100)
        ' A line break and markup characters check that notes survive the file round trip
        ' unchanged.
        Saved.Genes.Notes = "Plate 1" & vbCrLf & "<run>"
        Saved.ScaleMode = Globals.ScaleConstants.SC_LinScale
        Saved.FileDocument.Save()

        ' A separate document and host, so only what went through the file can match.
        Dim Opened As New Document(New TestHost)
        Opened.FileDocument.Open(Host.SaveFilename)
        Assert.Equal(2, Opened.Genes.Count)
        Assert.True(Opened.Genes(0).Reference)
        Assert.Equal("TRG", Opened.Genes(1).Name)
        Assert.Equal(0.9, Opened.Genes(1).UserEfficiency)
        Assert.Equal(Saved.Genes(1).SampleCps.Items(), Opened.Genes(1).SampleCps.Items())
        Assert.Equal(22.5, Opened.Genes(1).StandardCps.Item(3))
        Assert.Equal(100.0, Opened.Genes(1).StandardConcentrations.Item(3))
        Assert.Equal(Saved.Genes.Notes, Opened.Genes.Notes)
        Assert.Equal(Globals.ScaleConstants.SC_LinScale, Opened.ScaleMode)
        ' The display name is the file name without its extension.
        Assert.Equal(IO.Path.GetFileNameWithoutExtension(Host.SaveFilename), Opened.FileDocument.DisplayFilename)
    End Sub

    <Fact>
    Public Sub NewerAndInvalidFilesAreRefused()
        Dim Newer As String = TestHost.TempFile("rest")
        ' A FileVersion above what is accepted, and a file whose root is not Rest, must both be
        ' refused.
        IO.File.WriteAllText(Newer, "<Rest><FileVersion>3</FileVersion><Genes><Mode>0</Mode><Notes/></Genes></Rest>")
        Dim Invalid As String = TestHost.TempFile("rest")
        IO.File.WriteAllText(Invalid, "<Other/>")
        Dim Doc As New Document(New TestHost)
        Assert.Throws(Of InvalidRestFileException)(Sub() Doc.FileDocument.Open(Newer))
        Assert.Throws(Of InvalidRestFileException)(Sub() Doc.FileDocument.Open(Invalid))
        ' Neither refused open leaves a filename behind.
        Assert.Equal("", Doc.FileDocument.Filename)
        ' The new document, as yet never opened or saved, still tracks its changes.
        Doc.Genes.Add(New Gene("A", Globals.RESTMode.REST_Standard))
        ' NeedsSave lives on the desktop FileDocument, so the interface is cast to it.
        Assert.True(CType(Doc.FileDocument, Rest.Desktop.FileDocument).NeedsSave)
    End Sub

    <Fact>
    Public Sub GeneEditsMarkTheDocumentUnsavedAndNewAsksToSave()
        ' Every "save changes?" prompt is answered with Cancel until the answer is changed below.
        Dim Host As New TestHost With {.SaveAnswer = Rest.Desktop.IFileDocumentHost.SaveResponse.Cancel}
        Dim Doc As New Document(Host)
        Doc.FileDocument.NewFile()
        Dim File As Rest.Desktop.FileDocument = CType(Doc.FileDocument, Rest.Desktop.FileDocument)
        Assert.False(File.NeedsSave)
        Dim Added As New Gene("A", Globals.RESTMode.REST_Standard)
        Doc.Genes.Add(Added)
        Assert.True(File.NeedsSave)
        ' Clearing the flag shows that an edit inside a gene's list, and not only an added gene,
        ' marks the document.
        File.NeedsSave = False
        Added.ControlCps.Add(1, 20)
        Assert.True(File.NeedsSave)
        Dim Replacement As New Gene("B", Globals.RESTMode.REST_Standard)
        ' A gene put in by index must be tracked just as an added one is.
        Doc.Genes(0) = Replacement
        File.NeedsSave = False
        Replacement.ControlCps.Add(1, 20)
        Assert.True(File.NeedsSave)

        ' With unsaved changes, a cancelled prompt aborts NewFile and leaves the gene in place.
        Assert.Throws(Of Rest.Desktop.CancelException)(Sub() Doc.FileDocument.NewFile())
        Assert.Equal(1, Doc.Genes.Count)
        Host.SaveAnswer = Rest.Desktop.IFileDocumentHost.SaveResponse.SaveAndContinue
        Host.SaveFilename = TestHost.TempFile("rest")
        ' SaveAndContinue writes the file to the host's filename and then starts empty. Each of
        ' the two NewFile calls with changes prompted once, hence 2.
        Doc.FileDocument.NewFile()
        Assert.True(IO.File.Exists(Host.SaveFilename))
        Assert.Equal(0, Doc.Genes.Count)
        Assert.Equal(2, Host.Prompts)
    End Sub

    <Fact>
    Public Sub FreshMainWindowClosesOnExit()
        ' Sets the version the main window's title reads.
        TestHost.UseProgramVersion()
        Dim Main As New frmMain
        Main.Show()
        Main.Close()
        Assert.True(Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub CancelledSaveAsPromptChangesNothing()
        Dim Doc As New Document(New TestHost)
        Doc.FileDocument.NewFile()
        ' The host's save filename is empty by default, which cancels Save As and keeps the
        ' untitled name.
        Assert.Throws(Of Rest.Desktop.CancelException)(Sub() Doc.FileDocument.SaveAs())
        Assert.Equal("Untitled Document", Doc.FileDocument.DisplayFilename)
    End Sub

End Class
