' Stand-in for FarEdgeLibrary, an outside library that no package registry serves: the HTML
' builder and the display of an HTML file.
Namespace FarEdgeLibrary

    ''' <summary>
    ''' Builds an HTML page. Tag opens an element and keeps it open until EndTag closes the most
    ''' recent one; AddTagText adds attributes to the element just opened; GetDocument closes
    ''' whatever is still open.
    ''' </summary>
    Public Class HtmlDoc
        Private ReadOnly _Text As New Text.StringBuilder
        Private ReadOnly _Open As New Stack(Of String)
        Private _TagPending As Boolean
        Private _NewLineAfterTag As Boolean
        Private _Closed As Boolean

        ''' <summary>
        ''' Ends the opening tag before anything else is written.
        ''' </summary>
        Private Sub Write(ByVal Text As String)
            If _TagPending Then
                _Text.Append(">")
                If _NewLineAfterTag Then _Text.AppendLine()
                _TagPending = False
            End If
            _Text.Append(Text)
        End Sub

        Public Sub BeginDoc(ByVal Title As String)
            Write("<html>" & vbCrLf & "<head>" & vbCrLf & "<title>" & Title & "</title>" & vbCrLf)
        End Sub

        Public Sub BeginBody()
            Write("</head>" & vbCrLf & "<body>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Opens an element: NewLineBefore starts it on a new line of the page's text,
        ''' NewLineAfter puts its content on the next line.
        ''' </summary>
        Public Sub Tag(ByVal Name As String, ByVal NewLineBefore As Boolean, ByVal NewLineAfter As Boolean)
            Write(If(NewLineBefore, vbCrLf, "") & "<" & Name)
            _Open.Push(Name)
            _TagPending = True
            _NewLineAfterTag = NewLineAfter
        End Sub

        Public Sub AddTagText(ByVal Attributes As String)
            If _TagPending Then _Text.Append(" " & Attributes)
        End Sub

        Public Sub EndTag()
            If _Open.Count > 0 Then Write("</" & _Open.Pop() & ">" & vbCrLf)
        End Sub

        Public Sub BodyText(ByVal Text As String)
            Write(Text)
        End Sub

        Public Sub BodyTextCR(ByVal Text As String)
            Write(Text & "<br>" & vbCrLf)
        End Sub

        Public Sub Table()
            Tag("table", True, True)
        End Sub

        Public Sub TableRow()
            Tag("tr", False, True)
        End Sub

        Public Sub TableElem(ByVal Text As String, ByVal Attributes As String)
            Write("<td" & If(Attributes <> "", " " & Attributes, "") & ">" & Text & "</td>" & vbCrLf)
        End Sub

        Public Sub Image(ByVal Path As String)
            Write("<img src=""" & New Uri(IO.Path.GetFullPath(Path)).AbsoluteUri & """>" & vbCrLf)
        End Sub

        Public Function GetDocument() As String
            If Not _Closed Then
                While _Open.Count > 0
                    EndTag()
                End While
                Write("</body>" & vbCrLf & "</html>" & vbCrLf)
                _Closed = True
            End If
            Return _Text.ToString()
        End Function

        Public Sub SaveAs(ByVal Path As String)
            IO.File.WriteAllText(Path, GetDocument())
        End Sub
    End Class

    ''' <summary>
    ''' Shows an HTML file in the system's browser and returns when the user closes the small
    ''' window that waits for it, so the caller may then delete the file.
    ''' </summary>
    Public Class HtmlDisplay

        Public Sub Show(ByVal Path As String)
            ' Mono's Process.Start no longer hands documents to the desktop, so there xdg-open does.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start("xdg-open", """" & Path & """")
            Else
                Process.Start(Path)
            End If
            Using Waiting As New Form
                Waiting.Text = "Report"
                Waiting.Size = New Size(420, 140)
                Waiting.StartPosition = FormStartPosition.CenterScreen
                Dim Message As New Label
                Message.Text = "The report is shown in your web browser. Close this window when you are done with it."
                Message.Dock = DockStyle.Fill
                Message.Padding = New Padding(10)
                Dim Done As New Button
                Done.Text = "Close"
                Done.Dock = DockStyle.Bottom
                Done.DialogResult = DialogResult.OK
                Waiting.Controls.Add(Message)
                Waiting.Controls.Add(Done)
                Waiting.AcceptButton = Done
                Waiting.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
