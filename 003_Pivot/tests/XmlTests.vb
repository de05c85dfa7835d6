' P1: Xml.Node reading, MarshalledValue conversions and Writer.
Public Class XmlTests

    ''' <summary>
    ''' This runs Write against a Pivot Writer that wraps an XmlWriter writing to a string, with no
    ''' XML declaration. The text is read only after Using has disposed the XmlWriter, so everything
    ''' written has been flushed.
    ''' </summary>
    Private Shared Function Written(ByVal Write As Action(Of Pivot.Xml.Writer)) As String
        Dim Text As New IO.StringWriter()
        Using Inner As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(Text, New System.Xml.XmlWriterSettings With {.OmitXmlDeclaration = True})
            Write(New Pivot.Xml.Writer(Inner))
        End Using
        Return Text.ToString()
    End Function

    <Fact>
    Public Sub WriterOutputReadsBackThroughNode()
        ' The date is written the same whatever the user's culture and calendar.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' th-TH uses the Thai Buddhist calendar by default, so writing dates with the current
        ' culture would give a different year. The Finally block restores the culture for other
        ' tests on this thread.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("th-TH")
        Try
            Dim Xml As String = Written(Sub(W)
                                            W.WriteStartElement("Gene")
                                            ' The "<" must be escaped on writing and restored on
                                            ' reading.
                                            W.WriteElement("Name", "a<b")
                                            W.WriteElement("Efficiency", 0.95)
                                            W.WriteElement("Reference", True)
                                            ' A whole array of doubles goes into one element, and
                                            ' AsDoubles reads it back in the same order.
                                            W.WriteElement("Cps", New Double() {20.5, 21, -3})
                                            W.WriteElement("When", New Date(2009, 3, 4, 5, 6, 7))
                                            W.WriteEndElement()
                                        End Sub)
            Dim Gene As Pivot.Xml.Node = New Pivot.Xml.Node(Xml).Child("Gene")
            Assert.Equal("a<b", Gene.ChildValue("Name").AsString())
            Assert.Equal(0.95, Gene.ChildValue("Efficiency").AsDouble())
            Assert.True(Gene.ChildValue("Reference").AsBoolean())
            Assert.Equal(New Double() {20.5, 21, -3}, Gene.ChildValue("Cps").AsDoubles())
            Assert.Equal(New Date(2009, 3, 4, 5, 6, 7), Gene.ChildValue("When").AsDate())
            ' The text form has no fraction and no time zone.
            Assert.Equal("2009-03-04T05:06:07", Gene.ChildValue("When").AsXmlText())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub ChildrenMatchOnlyDirectChildrenByName()
        ' The Node built from the text is a document, so Child("R") gives the root element.
        Dim Root As Pivot.Xml.Node = New Pivot.Xml.Node("<R><A>1</A><B><A>2</A></B><A>3</A>text</R>").Child("R")
        ' The nested A inside B is not counted, which leaves the two direct A elements, 1 and 3.
        Assert.Equal(2, Root.Children("A").Length)
        Assert.Equal(3, Root.Children("A")(1).Value.AsInteger())
        ' Names are matched case-sensitively.
        Assert.Empty(Root.Children("a"))
        ' The count is 4: A, B, A and the trailing text, so text counts as a child.
        Assert.Equal(4, Root.Children().Length)
        Assert.Null(Root.Child("Missing"))
        Assert.Null(Root.ChildValue("Missing"))
        ' The value of B is the text of its content, the nested A's "2".
        Assert.Equal("2", Root.ChildValue("B").AsString())
    End Sub

    <Fact>
    Public Sub MalformedTextAndMissingFilesThrow()
        Assert.ThrowsAny(Of System.Xml.XmlException)(Function() New Pivot.Xml.Node("<R>"))
        ' A random GUID file name in the temp folder gives a path that does not exist.
        Assert.ThrowsAny(Of IO.IOException)(Function() New Pivot.Xml.Node(New IO.FileInfo(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml"))))
    End Sub

    <Fact>
    Public Sub MarshalledValueEdgeCases()
        ' Empty text gives NaN as a double, whitespace gives an empty array, and "2.5" gives 2 as
        ' an integer.
        Assert.True(Double.IsNaN(New Pivot.Xml.MarshalledValue("").AsDouble()))
        Assert.Empty(New Pivot.Xml.MarshalledValue("  ").AsDoubles())
        Assert.Equal(2, New Pivot.Xml.MarshalledValue("2.5").AsInteger())
        Assert.False(New Pivot.Xml.MarshalledValue("true").AsBoolean())
        Assert.Equal("", New Pivot.Xml.MarshalledValue(CStr(Nothing)).AsString())
        Assert.Equal("1.5", New Pivot.Xml.MarshalledValue(1.5).AsXmlText())
        ' A date without a time part is not accepted by AsDate.
        Assert.ThrowsAny(Of Exception)(Function() New Pivot.Xml.MarshalledValue("2009-03-04").AsDate())
    End Sub

End Class
