' Writes a ResultGrid as an HTML table through an HTMLDoc, with an optional border attribute and
' an optional heading row of th cells, then one table row per result row with each cell aligned as
' its column says. Each opened table, row and heading cell is closed with EndTag in nesting order.
Option Explicit On
Option Strict On

Imports FarEdgeLibrary

Public Class ResultGridHtmlRenderer

    Public ReadOnly Doc As FarEdgeLibrary.HTMLDoc

    Sub New(ByVal Doc As FarEdgeLibrary.HTMLDoc)
        Me.Doc = Doc
    End Sub

    Private Function AlignmentTag(ByVal Alignment As Windows.Forms.HorizontalAlignment) As String
        Dim Tags As New Hashtable
        Tags.Add(Windows.Forms.HorizontalAlignment.Left, "align=""left""")
        Tags.Add(Windows.Forms.HorizontalAlignment.Right, "align=""right""")
        Tags.Add(Windows.Forms.HorizontalAlignment.Center, "align=""center""")
        Return CStr(Tags.Item(Alignment))
    End Function

    Public Sub Write(ByVal Grid As ResultGrid, Optional ByVal IncludeHeading As Boolean = True, Optional ByVal Border As Boolean = True)

        Doc.Table()
        If Border = True Then
            Doc.AddTagText("border=""1""")
        End If

        If IncludeHeading = True Then
            Doc.TableRow()
            For Each Column As ResultGrid.Column In Grid.Columns
                Doc.Tag("th", False, False)
                Doc.AddTagText(AlignmentTag(Column.Alignment))
                Doc.BodyText(Column.Name)
                Doc.EndTag()
            Next
            Doc.EndTag()
        End If

        For Each Row As ResultGrid.Row In Grid.Rows
            Doc.TableRow()
            For Each Column As ResultGrid.ColumnValue In Row.Columns
                ' Empty text becomes &nbsp; so the cell is still drawn by browsers that collapse
                ' empty cells.
                Doc.TableElem(CType(IIf(Column.ValueFormatted() <> "", Column.ValueFormatted(), "&nbsp;"), String), AlignmentTag(Column.Alignment))
            Next
            Doc.EndTag()
        Next

        Doc.EndTag()

    End Sub

End Class
