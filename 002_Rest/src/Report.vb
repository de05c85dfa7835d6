''' <summary>
''' Builds an HTML relative-expression report for one Genes set inside a temporary folder and then
''' opens it. Display first recreates the folder and copies the stylesheet beside the page. It then
''' appends the heading, notes, normalised results, boxplot, non-normalised results and footer in
''' that order. After that it renders the chart image the page points to, saves and shows the HTML,
''' and finally deletes the folder. The private Write methods each add one section, and they share
''' nothing but the HtmlDoc passed in.
''' </summary>
Public Class Report
    Public ReadOnly Genes As Genes
    Public Sub New(ByVal Genes As Genes)
        Me.Genes = Genes
    End Sub

    Private Function TempDir() As IO.DirectoryInfo
        If _TempDir Is Nothing Then
            ' The folder is ~RESTtmprpt under the TEMP environment variable; it is built on first
            ' use and cached for the life of this Report.
            _TempDir = New IO.DirectoryInfo(IO.Path.Combine(Environ("TEMP"), "~RESTtmprpt"))
        End If
        Return _TempDir
    End Function
    Dim _TempDir As IO.DirectoryInfo

    Private Sub EnsureTempDirExists()
        ' Deleting first clears files left by an earlier report; without it, copying the
        ' stylesheet would throw, because FileInfo.CopyTo does not overwrite an existing file.
        CleanUpTempDir()
        IO.Directory.CreateDirectory(TempDir.FullName)
    End Sub

    Private Sub CleanUpTempDir()
        ' Exists is cached from its first reading, so it is read afresh.
        TempDir.Refresh()
        If TempDir.Exists Then
            ' The recursive delete removes the folder together with the page, stylesheet and graph
            ' inside it.
            TempDir.Delete(True)
        End If
    End Sub

    Sub Display(ByVal ScaleMode As ScaleConstants, ByVal DefaultScale As Boolean, ByVal YAxisMin As Double, ByVal YAxisMax As Double)
        EnsureTempDirExists()
        ' The Finally restores the arrow cursor and removes the temporary folder even when a step
        ' throws; it runs once the display call returns.
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim cssFile As New IO.FileInfo(IO.Path.Combine(AppDir.FullName, "stylesheet.css"))
            ' The page links stylesheet.css by a relative path, so the copy has to sit next to
            ' Report.html.
            cssFile.CopyTo(IO.Path.Combine(TempDir.FullName, "stylesheet.css"))

            Dim doc As New FarEdgeLibrary.HtmlDoc
            doc.BeginDoc("REST 2009 - Relative Expression Report")
            doc.BodyText("<link rel=""stylesheet"" href=""stylesheet.css"" />")
            doc.BeginBody()

            WriteDocumentHeading(doc)

            WriteNotes(doc)

            WriteResults(doc)

            WriteGraph(doc)

            WriteNonNormalisedResults(doc)

            WriteDocumentFooter(doc)

            doc.GetDocument()

            ' WriteGraph only embeds the image path, so graph.png is drawn here, after the page
            ' text is built and before the page is saved and shown.
            ChartRenderer.WriteToFile(Me.Genes.Results, New IO.FileInfo(IO.Path.Combine(TempDir.FullName, "graph.png")), 600, 400, False, ScaleMode, DefaultScale, YAxisMin, YAxisMax)
            doc.SaveAs(IO.Path.Combine(TempDir.FullName, "Report.html"))
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
            Dim htmlDisplay As New FarEdgeLibrary.HtmlDisplay
            htmlDisplay.Show(IO.Path.Combine(TempDir.FullName, "Report.html"))
        Finally
            CleanUpTempDir()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
        End Try
    End Sub

    Private Sub WriteNotes(ByVal Doc As FarEdgeLibrary.HtmlDoc)
        ' Empty notes add no section at all, not even the heading.
        If Me.Genes.Notes <> "" Then
            Doc.Tag("H2", False, False)
            Doc.BodyText("Notes")
            Doc.EndTag()
            Dim tmpnotes As String = Me.Genes.Notes
            ' & must be escaped first, otherwise the &lt; and &gt; added next would become
            ' &amp;lt; and &amp;gt;. "a<b & c" becomes "a&lt;b &amp; c".
            tmpnotes = Replace(tmpnotes, "&", "&amp;")
            tmpnotes = Replace(tmpnotes, "<", "&lt;")
            tmpnotes = Replace(tmpnotes, ">", "&gt;")
            ' Line breaks are converted after escaping so the inserted <br> tags stay markup.
            ' Mono's multi-line TextBox, and files saved from it, hold plain line feeds.
            tmpnotes = Replace(Replace(tmpnotes, vbCrLf, "<br>"), vbLf, "<br>")
            Doc.BodyText(tmpnotes)
            Doc.BodyText("<br>")
        End If
    End Sub

    Private Sub WriteDocumentHeading(ByVal Doc As FarEdgeLibrary.HtmlDoc)

        Doc.Tag("P", True, False)
        Doc.Tag("P", True, False)
        Doc.Tag("H1", False, False)
        Doc.BodyText("Relative Expression Report")
        Doc.EndTag()
    End Sub

    Private Sub WriteResults(ByVal Doc As FarEdgeLibrary.HtmlDoc)
        Dim renderer As New ResultGridHtmlRenderer(Doc)
        ' The normalised section reads Genes.Results and passes True, whereas the non-normalised
        ' section reads Genes.NonNormalised and passes False.
        Dim results As New ExpressionResults(Genes.Results, True)

        Doc.Tag("H2", False, False)
        Doc.BodyText("Assay Parameters")
        Doc.EndTag()
        renderer.Write(results.Overview, True, True)

        Doc.Tag("H2", False, False)
        Doc.BodyText("Results")
        Doc.EndTag()
        renderer.Write(results.Summary, True, True)

        Doc.Tag("br", False, False)
        Doc.BodyTextCR("Legend:")
        Doc.BodyTextCR("<i>P(H1) - Probability of alternate hypothesis that difference between sample and control groups is due only to chance.</i>")
        Doc.BodyTextCR("<i>TRG - Target</i>")
        Doc.BodyTextCR("<i>REF - Reference</i>")

        Doc.Tag("H2", False, False)
        Doc.BodyText("Interpretation")
        Doc.EndTag()
        ' Both flags are False for the interpretation, unlike the Overview and Summary tables,
        ' which pass True for both.
        renderer.Write(results.Interpretation, False, False)

    End Sub

    Private Sub WriteNonNormalisedResults(ByVal Doc As FarEdgeLibrary.HtmlDoc)

        Dim renderer As New ResultGridHtmlRenderer(Doc)
        Dim results As New ExpressionResults(Me.Genes.NonNormalised, False)
        Doc.Tag("H2", False, False)
        Doc.BodyText("Non-Normalised Results")
        Doc.EndTag()
        Doc.BodyTextCR("The following results do not have expression values normalised to the selected housekeepers.")
        Doc.BodyTextCR("")
        renderer.Write(results.Summary, True, True)
        Doc.BodyTextCR("")
        Doc.BodyTextCR("")

    End Sub

    Private Sub WriteGraph(ByVal Doc As FarEdgeLibrary.HtmlDoc)
        Doc.Tag("H2", False, False)
        Doc.BodyText("Boxplot")
        Doc.EndTag()
        ' This points at graph.png in the temporary folder, a file that does not exist yet at this
        ' point; Display creates it after every section has been written.
        Doc.Image(IO.Path.Combine(TempDir.FullName, "graph.png"))
        Doc.Tag("br", True, False)
        ' clear="all" on the break moves the caption that follows below any floated content.
        Doc.AddTagText("clear=""all""")
        Doc.BodyTextCR("Boxes represents the interquartile range, or the middle 50% of observations. The dotted line represents the median gene expression. Whiskers represent the minimum and maximum observations.")
        Doc.EndTag()
    End Sub

    Private Sub WriteDocumentFooter(ByVal Doc As FarEdgeLibrary.HtmlDoc)
        Doc.Tag("hr", False, False)
        Doc.EndTag()
        Doc.Tag("small", False, False)
        Doc.BodyTextCR("Report produced by REST 2009 V" & RestApplication.ProductVersion)
        Doc.BodyText("&copy; Copyright: 2009 (C) RALSATRA GmbH All rights reserved")
        Doc.EndTag()
    End Sub

End Class
