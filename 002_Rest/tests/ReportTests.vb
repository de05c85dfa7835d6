' R11's upgrade and R12: version-1 files and the HTML report.
Public Class ReportTests

    <Fact>
    Public Sub VersionOneFileOpensWithItsGenes()
        Dim File As String = TestHost.TempFile("rest")
        ' A version-1 file: Genes at the root, with no Rest wrapper or FileVersion. It still
        ' loads, and since it stores no scale mode, the log scale is used.
        IO.File.WriteAllText(File, "<Genes><Mode>0</Mode><Notes>old</Notes><Gene><Name>G1</Name><Reference>True</Reference>" &
            "<UserEfficiency>0</UserEfficiency><UseCalculatedEfficiency>False</UseCalculatedEfficiency>" &
            "<ControlCps><Item><Row>1</Row><Value>21.5</Value></Item></ControlCps></Gene></Genes>")
        Dim Doc As New Document(New TestHost)
        Doc.FileDocument.Open(File)
        Assert.Equal("G1", Doc.Genes(0).Name)
        Assert.True(Doc.Genes(0).Reference)
        Assert.Equal(21.5, Doc.Genes(0).ControlCps.Item(1))
        Assert.Equal("old", Doc.Genes.Notes)
        Assert.Equal(Globals.ScaleConstants.SC_LogScale, Doc.ScaleMode)
    End Sub

    <Fact>
    Public Sub ReportHoldsResultsInterpretationAndImage()
        ' The report is handed to the browser; BROWSER=true makes xdg-open a no-op here.
        Environment.SetEnvironmentVariable("BROWSER", "true")
        ' The program's folder, which holds stylesheet.css, is Rest.exe's, not the test runner's.
        GetType(Report).Assembly.GetType("Rest.Globals").GetField("_AppDir", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, New IO.FileInfo(New Uri(GetType(Report).Assembly.CodeBase).LocalPath).Directory)
        TestHost.UseProgramVersion()
        ' The report folder is made under TEMP, so TEMP must be set.
        If Environ("TEMP") = "" Then Environment.SetEnvironmentVariable("TEMP", IO.Path.GetTempPath())
        Dim Genes As Genes = TestHost.KnownGenes()
        Genes.Notes = "a<b" & vbLf & "c"
        Dim Html As String = Nothing, Image As Boolean
        ' Display does not return until the Report window is closed. This timer, on the same UI
        ' thread, polls every 200 ms, reads the files while the window is open, then closes it.
        Dim Reader As New Timer With {.Interval = 200}
        AddHandler Reader.Tick, Sub()
                                    For Each Open As Form In Application.OpenForms
                                        If Open.Text = "Report" Then
                                            Dim Folder As String = IO.Path.Combine(Environ("TEMP"), "~RESTtmprpt")
                                            Html = IO.File.ReadAllText(IO.Path.Combine(Folder, "Report.html"))
                                            Image = IO.File.Exists(IO.Path.Combine(Folder, "graph.png"))
                                            Reader.Stop()
                                            Open.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Reader.Start()
        Call New Report(Genes).Display(Globals.ScaleConstants.SC_LogScale, True, 0, 0)
        Assert.Contains("<H1>Relative Expression Report</H1>", Html)
        ' Notes are HTML-escaped, and a line feed becomes <br>.
        Assert.Contains("a&lt;b<br>c", Html)
        ' The ratio of 4 is printed right-aligned with three decimals.
        Assert.Contains("<td align=""right"">4.000</td>", Html)
        Assert.Contains("TRG is UP-regulated", Html)
        Assert.Contains("graph.png", Html)
        Assert.Contains("Report produced by REST 2009 V2.0.0", Html)
        Assert.True(Image)
        ' The temporary report folder is gone once the window has closed.
        Assert.False(IO.Directory.Exists(IO.Path.Combine(Environ("TEMP"), "~RESTtmprpt")))
    End Sub

End Class
