' Keeps double values keyed by integer row in a sparse array indexed by row, where Enabled marks a
' live slot, alongside an ArrayList of the row numbers present. Add grows the array, sets the slot
' and records the row; Remove drops the row and clears the flag. Rows sorts and returns that list,
' and Items, WriteXml, Equals and CopyTo walk it in ascending row order. The XML constructor reads
' back the Item, Row and Value elements that WriteXml writes.
Option Explicit On
Option Strict On

Imports Pivot
Imports System.ComponentModel

Public Class RestList

    Private Const DEFAULT_MAP_SIZE As Integer = 50

    Private Structure RestItem
        Public Enabled As Boolean
        Public Value As Double
    End Structure

    ''' <summary>
    ''' Holds indexes 0 to DEFAULT_MAP_SIZE, so 51 slots before any growth; a row's value lives at
    ''' the index equal to the row.
    ''' </summary>
    Private _items(DEFAULT_MAP_SIZE) As RestItem
    ' hold an array of rows
    Private _rows As New ArrayList()

    ''' <summary>
    ''' When False, Add and Clear change the list silently; Remove never raises ListChanged either
    ''' way.
    ''' </summary>
    Public RaiseListChangedEvents As Boolean = True

    Public Event ListChanged As ListChangedEventHandler

    Sub New()
    End Sub

    Sub New(ByVal Xml As Pivot.Xml.Node)
        For Each i As Pivot.Xml.Node In Xml.Children("Item")
            Add(i.ChildValue("Row").AsInteger, i.ChildValue("Value").AsDouble)
        Next
    End Sub

    Sub WriteXml(ByVal Writer As Pivot.Xml.Writer, ByVal TagName As String)
        Writer.WriteStartElement(TagName)

        For Each Row As Integer In Rows()
            Writer.WriteStartElement("Item")
            ' The row goes out as a Double and the XML constructor reads it back with AsInteger.
            Writer.WriteElement("Row", CDbl(Row))
            Writer.WriteElement("Value", Item(Row))
            Writer.WriteEndElement()
        Next

        Writer.WriteEndElement()
    End Sub

    Sub Clear()
        ' reset the row list
        _rows.Clear()

        ' create a new map for items.
        ReDim _items(DEFAULT_MAP_SIZE)

        ' notify an existing view of the listchanged event.
        If RaiseListChangedEvents Then
            RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.Reset, 0))
        End If
    End Sub

    Sub Add(ByVal row As Integer, ByVal value As Double)
        ' does the item map need to be extended?
        If row > UBound(_items) Then
            ' The map grows to exactly the new row, e.g. adding row 120 to a 0..50 map makes it
            ' 0..120; a negative row throws IndexOutOfRangeException on the array access.
            ReDim Preserve _items(row)
        End If

        ' add the new item to the map
        With _items(row)
            .Enabled = True
            .Value = value
        End With

        ' Adding an existing row overwrites its value without duplicating it in the row list, but
        ' still raises ItemAdded.
        If Not _rows.Contains(row) Then
            _rows.Add(row)
        End If

        If RaiseListChangedEvents Then
            RaiseEvent ListChanged(Me, New ListChangedEventArgs(ListChangedType.ItemAdded, row))
        End If
    End Sub

    Function Count() As Integer
        Return _rows.Count
    End Function

    Function Rows() As Integer()
        ' Sorting is done in place on the shared list, so every call leaves the stored rows in
        ' ascending order.
        _rows.Sort()
        Return Utility.ToIntegerArray(_rows)
    End Function

    Sub Remove(ByVal row As Integer)
        _rows.Remove(row)
        ' Rows beyond the map were never set, so only the list entry needs removing there.
        If LBound(_items) <= row And row <= UBound(_items) Then
            _items(row).Enabled = False
        End If
    End Sub

    Function Items() As Double()
        Dim list As New ArrayList()
        Dim row As Integer
        For Each row In Rows()
            list.Add(_items(row).Value)
        Next
        Return Utility.ToDoubleArray(list)
    End Function

    Function Item(ByVal row As Long) As Double
        ' A removed or never-set row inside the map throws here; a row past the map throws from
        ' the array access itself.
        If Not _items(CInt(row)).Enabled Then Throw New IndexOutOfRangeException()
        Return _items(CInt(row)).Value
    End Function

    Function RowExists(ByVal row As Integer) As Boolean
        ' A row past the end of the map was never set.
        Return row <= UBound(_items) AndAlso _items(row).Enabled
    End Function

    Function MinRow() As Integer
        If Count() = 0 Then Throw New InsufficientElementsException()
        ' get the minimum row
        Dim min As Integer = Integer.MaxValue
        Dim row As Integer
        For Each row In Rows()
            If row < min Then min = row
        Next
        Return min
    End Function

    Function MaxRow() As Integer
        If Count() = 0 Then Throw New InsufficientElementsException()
        ' get the maximum row
        Dim max As Integer = Integer.MinValue
        Dim row As Integer
        For Each row In Rows()
            If row > max Then max = row
        Next
        Return max
    End Function

    ''' <summary>
    ''' Equal counts plus every row of this list being present in the other with the same value
    ''' means both hold the same rows and values.
    ''' </summary>
    Function Equals(ByVal List As RestList) As Boolean
        If Count() <> List.Count() Then Return False
        Dim row As Integer
        For Each row In Rows()
            If Not List.RowExists(row) Then Return False
            If List.Item(row) <> Item(row) Then Return False
        Next
        Return True
    End Function

    Function Clone() As RestList
        Dim l As New RestList
        CopyTo(l)
        Return l
    End Function

    Sub CopyTo(ByVal Target As RestList)
        ' Clearing first drops the target's old rows; the target then raises Reset and one
        ' ItemAdded per row if its own RaiseListChangedEvents is set.
        Target.Clear()

        Dim row As Integer
        For Each row In Rows()
            Target.Add(row, Item(row))
        Next
    End Sub

End Class
