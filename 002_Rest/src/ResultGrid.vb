' Collects tabular results by column name and hands them back as fully populated rows. Callers set
' values for the row being built with AddData and commit it with SaveRow, which stores that
' hashtable and starts an empty one. Rows rebuilds every stored hashtable into a Row of
' ColumnValue objects in the declared column order, using Nothing for columns never set, so
' renderers can lay out cells by position.
Option Explicit On

Imports System.Windows.Forms
Imports System.Collections


Public Class ResultGrid

    Public Class Column
        ''' <summary>
        ''' Optional per-column conversion from a cell value to display text; without one the
        ''' value's default string form is used.
        ''' </summary>
        Public Delegate Function FormatterDelegate(ByVal Value As Object) As String
        Public ReadOnly ColumnSpan As Integer
        Public ReadOnly Name As String
        Public ReadOnly Width As Integer
        Public ReadOnly Formatter As FormatterDelegate
        Public ReadOnly Alignment As HorizontalAlignment
        Public Sub New(ByVal Name As String, _
                ByVal Width As Integer, ByVal Alignment As HorizontalAlignment, _
                Optional ByVal FormatFunction As FormatterDelegate = Nothing, _
                Optional ByVal ColumnSpan As Integer = 1)

            Me.Name = Name
            Me.Width = Width

            Me.Formatter = FormatFunction
            Me.ColumnSpan = ColumnSpan
            Me.Alignment = Alignment

        End Sub

    End Class

    Public Class ColumnValue : Inherits Column

        Public ReadOnly Value As Object

        Public Sub New(ByVal Column As Column, ByVal Value As Object)
            ' Copies every display setting from the column, so each cell carries its own width,
            ' alignment, span and formatter.
            MyBase.New(Column.Name, Column.Width, Column.Alignment, Column.Formatter, Column.ColumnSpan)
            Me.Value = Value
        End Sub

        Public Function ValueFormatted() As String
            ' Concatenating with an empty string turns Nothing into an empty string, so unset
            ' cells render blank.
            If Formatter Is Nothing Then Return Value & ""
            Return Formatter(Value) & ""
        End Function

    End Class

    Public Class Row
        Public ReadOnly Columns() As ColumnValue
        Sub New(ByVal Columns() As ColumnValue)
            Me.Columns = Columns
        End Sub
    End Class

    Public ReadOnly Columns() As Column
    Private ReadOnly _ColumnsHash As Hashtable
    Private ReadOnly _Rows As ArrayList
    Private _CurrentRow As Hashtable

    Public Sub New(ByVal ParamArray Columns() As Column)
        Me.Columns = Columns
        Me._ColumnsHash = New Hashtable()
        For Each Column As Column In Columns
            ' Column names must be unique; Hashtable.Add throws on a repeated name.
            Me._ColumnsHash.Add(Column.Name, Column)
        Next
        Me._Rows = New ArrayList()
        _CurrentRow = New Hashtable
    End Sub

    Public Sub AddData(ByVal ColumnName As String, ByVal Value As Object)
        If Not _ColumnsHash.ContainsKey(ColumnName) Then Throw New Exception("Could not find column " & ColumnName & ".")
        ' Setting the same column twice before SaveRow keeps only the last value.
        _CurrentRow.Item(ColumnName) = Value
    End Sub

    Public Sub SaveRow()
        ' SaveRow with no data still stores a row, which renders with every cell blank.
        _Rows.Add(_CurrentRow)
        _CurrentRow = New Hashtable
    End Sub

    ''' <summary>
    ''' New Row and ColumnValue objects are built on every read; the renderers here read it once per
    ''' render.
    ''' </summary>
    Public ReadOnly Property Rows() As Row()
        Get
            Dim resultRows As New ArrayList()
            For Each rowValues As Hashtable In _Rows
                Dim columnValues As New ArrayList
                For Each column As Column In Columns
                    If rowValues.ContainsKey(column.Name) Then
                        columnValues.Add(New ColumnValue(column, rowValues.Item(column.Name)))
                    Else
                        columnValues.Add(New ColumnValue(column, Nothing))
                    End If
                Next
                Dim row As New Row(CType(columnValues.ToArray(GetType(ColumnValue)), ColumnValue()))
                resultRows.Add(row)
            Next
            Return CType(resultRows.ToArray(GetType(Row)), Row())
        End Get
    End Property

End Class
