' A collection of Gene objects that share one REST mode. It keeps cached row ranges valid by
' reacting to changes. Adding, removing or replacing a gene hooks or unhooks that gene's
' GeneChanged event to FlagForUpdate. Every change of the collection or of a gene ends in
' OnGenesChanged, which clears the min/max and gap-free row caches and then raises GenesChanged.
' CompleteDataset and HasWarnings check each gene against the first gene. Randomise shuffles Cp
' values in a clone, drawing the same position for every gene, and the XML constructor reads back
' what WriteXml writes.
Option Strict On
Public Class Genes
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Set only through the Notes property, so a real change also clears the caches and raises
    ''' GenesChanged.
    ''' </summary>
    Private _Notes As String
    ''' <summary>
    ''' Assigned only in the constructors. It picks the mode-specific checks in HasWarnings and is
    ''' passed to each Gene built from XML.
    ''' </summary>
    Private _Mode As Globals.RESTMode

    Public Sub New(ByVal GenesMode As Globals.RESTMode)
        _Mode = GenesMode
    End Sub

    ''' <summary>
    ''' Compares every gene's CombinedCps count with the first gene's. An empty collection counts as
    ''' incomplete. Example: counts 6, 6 and 5 give False. Revisiting the first gene in the loop
    ''' cannot fail.
    ''' </summary>
    Public Function CompleteDataset() As Boolean
        If Me.Count = 0 Then Return False
        Dim Gene As Gene = Me.Item(0)
        Dim ItemCount As Long = Gene.CombinedCps.Count
        For Each Gene In Me
            If Gene.CombinedCps.Count <> ItemCount Then Return False
        Next
        Return True
    End Function

    Public ReadOnly Property Mode() As Globals.RESTMode
        Get
            Return _Mode
        End Get
    End Property

    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal Value As String)
            ' Reassigning the same text neither clears caches nor raises GenesChanged.
            If _Notes <> Value Then
                _Notes = Value
                OnGenesChanged()
            End If
        End Set
    End Property

    Default Public Property Item(ByVal Index As Integer) As Gene
        Get
            Return CType(Me.List.Item(Index), Gene)
        End Get
        Set(ByVal Value As Gene)
            ' The replaced gene is unhooked and the new one hooked, as in Remove and Add.
            RemoveHandler Item(Index).GeneChanged, AddressOf FlagForUpdate
            ' Must stay after the RemoveHandler, which reads the old gene through Item(Index).
            ' Swapping the two lines would unhook the new gene instead of the old one.
            Me.List(Index) = Value
            AddHandler Value.GeneChanged, AddressOf FlagForUpdate
            OnGenesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Hooking GeneChanged lets edits inside the gene clear this collection's row caches.
    ''' </summary>
    Public Sub Add(ByVal Gene As Gene)
        Me.List.Add(Gene)
        AddHandler Gene.GeneChanged, AddressOf FlagForUpdate
        OnGenesChanged()
    End Sub

    Public Sub Remove(ByVal Gene As Gene)
        Me.List.Remove(Gene)
        RemoveHandler Gene.GeneChanged, AddressOf FlagForUpdate
        OnGenesChanged()
    End Sub

    ''' <summary>
    ''' Returns a new ArrayList of the genes whose IsEmpty is False, in collection order.
    ''' Housekeepers and GOIs both filter this list.
    ''' </summary>
    Public Function NonEmpty() As ArrayList
        Dim tempGene As Gene
        Dim Items As New ArrayList
        For Each tempGene In Me
            If Not tempGene.IsEmpty() Then
                Items.Add(tempGene)
            End If
        Next
        Return Items
    End Function

    ''' <summary>
    ''' Stops at the first problem and returns True with Message describing it. It returns False and
    ''' leaves Message untouched when nothing is found. Checks run per gene in this order: the
    ''' CombinedCps count, then control and sample rows against the first gene, then the
    ''' mode-specific pairings.
    ''' </summary>
    Public Function HasWarnings(Optional ByRef Message As String = "") As Boolean
        Dim Item, FirstExisting As Gene
        If Me.Count = 0 Then Message = "There are no genes available." : Return True

        FirstExisting = Me.Item(0)
        Dim StandardCount, RGControlCount, RGSampleCount As Long
        StandardCount = FirstExisting.CombinedCps.Count
        RGControlCount = FirstExisting.RGControlAmps.Count
        RGSampleCount = FirstExisting.RGSampleAmps.Count


        For Each Item In Me
            ' In REST_Standard mode messages say "Cp", and in any other mode they say "take off".
            Dim CpsOrTO As String = CStr(IIf(Mode = Globals.RESTMode.REST_Standard, "Cp", "take off"))
            ' This is the only message saying results cannot be generated; the later ones only
            ' warn about accuracy.
            If Item.CombinedCps.Count <> StandardCount Then
                Message = "Warning: Gene data is incomplete. Cannot generate results without a complete data set. " & vbNewLine & "Different number of " & CpsOrTO & "'s in gene '" & Item.Name & "'"
                Return True
            End If
            Dim ControlCp, SampleCp, StandardCp, ControlTO, SampleTO As Integer
            ' Uses the first gene as the reference row set. Example: the first gene has control
            ' rows 1, 2 and 3 and gene B has 1 and 3; the message becomes "Control 2 Cp is
            ' required in gene 'B'". Rows that exist only in later genes are not caught here.
            For Each ControlCp In FirstExisting.ControlCps.Rows
                If Not Item.ControlCps.RowExists(ControlCp) Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Control " & ControlCp & " " & CpsOrTO & " is required in gene '" & Item.Name & "'" : Return True
            Next
            For Each SampleCp In FirstExisting.SampleCps.Rows
                If Not Item.SampleCps.RowExists(SampleCp) Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Sample " & SampleCp & " " & CpsOrTO & " is required in gene '" & Item.Name & "'" : Return True
            Next
            Select Case Mode
                Case Globals.RESTMode.REST_Standard
                    ' Each standard Cp row needs a concentration at the same row number. The count
                    ' check after the loop catches concentrations at rows that have no Cp.
                    For Each StandardCp In Item.StandardCps.Rows
                        If Not Item.StandardConcentrations.RowExists(StandardCp) Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Standard concentrations must have matching Cp in gene '" & Item.Name & "'" : Return True
                    Next
                    If Item.StandardCps.Count <> Item.StandardConcentrations.Count Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Standard concentrations must have matching Cp in gene '" & Item.Name & "'" : Return True
                Case Globals.RESTMode.REST_RG

                    ' Each control take-off row needs an amplification at the same row, and equal
                    ' counts rule out extra amplification rows. Samples are checked the same way
                    ' below.
                    For Each ControlTO In Item.ControlCps.Rows
                        If Not Item.RGControlAmps.RowExists(ControlTO) Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Control " & ControlTO & " amplification is required in gene '" & Item.Name & "'" : Return True
                    Next
                    If Item.ControlCps.Count <> Item.RGControlAmps.Count Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Control amplifications must have a matching take offs in gene '" & Item.Name & "'" : Return True
                    For Each SampleTO In Item.SampleCps.Rows
                        If Not Item.RGSampleAmps.RowExists(SampleTO) Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Sample " & SampleTO & " amplification is required in gene '" & Item.Name & "'" : Return True
                    Next
                    If Item.SampleCps.Count <> Item.RGSampleAmps.Count Then Message = "Warning: Gene data is incomplete. Providing a complete data set will improve the accuracy of your result. " & vbNewLine & "Sample amplifications must have matching take offs in gene '" & Item.Name & "'" : Return True

            End Select


        Next
        Return False
    End Function

    ''' <summary>
    ''' Non-empty genes with Reference set. GOIs returns the other non-empty genes, so an empty gene
    ''' appears in neither list.
    ''' </summary>
    Public Function Housekeepers() As ArrayList
        Dim HousekeeperList As New ArrayList
        For Each Item As Gene In NonEmpty()
            If Item.Reference Then HousekeeperList.Add(Item)
        Next
        Return HousekeeperList
    End Function

    Public Function GOIs() As ArrayList
        Dim GOIList As New ArrayList
        For Each Item As Gene In NonEmpty()
            If Not Item.Reference Then GOIList.Add(Item)
        Next
        Return GOIList
    End Function

    ''' <summary>
    ''' Writes Mode as an integer, then Notes, then one element per gene. The XML constructor reads
    ''' these back by the same names.
    ''' </summary>
    Public Sub WriteXml(ByVal Writer As Pivot.Xml.Writer)
        Writer.WriteStartElement("Genes")
        Writer.WriteElement("Mode", CInt(_Mode))
        Writer.WriteElement("Notes", Notes)
        For Each Item As Gene In Me
            Item.WriteXml(Writer)
        Next
        Writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' A Mode value that fails to read falls back to REST_Standard. Genes are built with the
    ''' resolved mode and added through Add, so their change handlers are hooked. The final
    ''' OnGenesChanged starts the caches empty.
    ''' </summary>
    Sub New(ByVal Xml As Pivot.Xml.Node)


        Try
            _Mode = CType(Xml.ChildValue("Mode").AsInteger, Globals.RESTMode)

        Catch ex As Exception
            _Mode = Globals.RESTMode.REST_Standard

        End Try

        Notes = Xml.ChildValue("Notes").AsString
        For Each Item As Pivot.Xml.Node In Xml.Children("Gene")
            Me.Add(New Gene(Item, _Mode))
        Next
        OnGenesChanged()
    End Sub

    ''' <summary>
    ''' In an instance member a Static local is kept per Genes object. The GenesResults is therefore
    ''' built once, with True, on first access and then reused.
    ''' </summary>
    Public ReadOnly Property Results() As GenesResults
        Get
            Static StaticResults As New GenesResults(Me, True)
            Return StaticResults

        End Get
    End Property
    ''' <summary>
    ''' Same per-instance caching as Results, but built with False.
    ''' </summary>
    Public ReadOnly Property NonNormalised() As GenesResults
        Get
            Static StaticNonNormalised As New GenesResults(Me, False)
            Return StaticNonNormalised

        End Get
    End Property

    ''' <summary>
    ''' Copies mode and notes and clones each gene. Add hooks the copies to the new collection, not
    ''' to this one.
    ''' </summary>
    Private Function Clone() As Genes
        Dim NewGenes As New Rest.Genes(_Mode)
        NewGenes.Notes = Notes
        For Each Item As Gene In Me
            NewGenes.Add(Item.Clone)
        Next
        Return NewGenes
    End Function

    ''' <summary>
    ''' Works on a clone, so this collection keeps its values. Row positions come from
    ''' GetRowsNoGapsAtAll on this collection, so only rows present in every gene are shuffled. The
    ''' returned genes get rows renumbered from 0.
    ''' </summary>
    Public Function Randomise() As Genes


        Dim NewDataSet As Genes = Clone()
        ' Build up the hashtable of available Cp values for each gene by
        ' going through, taking off all of the Cp values and storing them for reallocation
        If Me.Count > 0 Then


            Dim ControlRows As Integer() = GetRowsNoGapsAtAll(Genes.RowType.Control)
            Dim SampleRows As Integer() = GetRowsNoGapsAtAll(Genes.RowType.Sample)

            Dim AllValues As New Hashtable
            For Each Item As Gene In NewDataSet

                Dim StoredValues As New ArrayList
                ' Control values come first and sample values follow in one pool per gene. A drawn
                ' value can therefore move between control and sample rows.
                For Each Cp As Integer In ControlRows
                    StoredValues.Add(Item.ControlCps.Item(Cp))
                Next

                For Each Cp As Integer In SampleRows
                    StoredValues.Add(Item.SampleCps.Item(Cp))
                Next
                AllValues.Add(Item, StoredValues)

                ' The lists are emptied before their events are switched off. The refills below
                ' then add values without raising a list-changed event per value.
                Item.SampleCps.Clear()
                Item.ControlCps.Clear()
                Item.SampleCps.RaiseListChangedEvents = False
                Item.ControlCps.RaiseListChangedEvents = False
            Next

            Dim CountControl As Integer = ControlRows.GetLength(0)
            Dim CountSample As Integer = SampleRows.GetLength(0)
            Dim CpValues As ArrayList, RandomIndex As Integer

            For I As Integer = 0 To CountControl - 1
                ' Every gene's pool starts at the same length and loses one value per draw, so a
                ' length read from the first gene is valid for all.
                CpValues = DirectCast(AllValues.Item(NewDataSet.Item(0)), ArrayList)

                ' Rnd returns values in [0, 1), giving an index from 0 to Count - 1. Example: 3
                ' control rows plus 2 sample rows give pools of 5, so the first draw is 0 to 4 and
                ' the next is 0 to 3.
                RandomIndex = CInt(Int(CpValues.Count * Rnd()))
                For Each Item As Gene In NewDataSet
                    CpValues = DirectCast(AllValues.Item(Item), ArrayList)
                    ' The same RandomIndex is used for every gene, so values that shared a row
                    ' across genes still share a row after shuffling.
                    Item.ControlCps.Add(I, CDbl(CpValues(RandomIndex)))
                    CpValues.RemoveAt(RandomIndex)
                Next
            Next
            For I As Integer = 0 To CountSample - 1
                CpValues = DirectCast(AllValues.Item(NewDataSet.Item(0)), ArrayList)
                RandomIndex = CInt(Int(CpValues.Count * Rnd()))
                For Each Item As Gene In NewDataSet
                    CpValues = DirectCast(AllValues.Item(Item), ArrayList)
                    Item.SampleCps.Add(I, CDbl(CpValues(RandomIndex)))


                    CpValues.RemoveAt(RandomIndex)
                Next
            Next

        End If

        Return NewDataSet


    End Function

    ''' <summary>
    ''' Selects which of a gene's Cp lists the row helpers inspect.
    ''' </summary>
    Public Enum RowType
        Sample = 0
        Control = 1
    End Enum


    ''' <summary>
    ''' Returns the row numbers between the collection-wide min and max that every gene has, cached
    ''' per type until the next change. Example: gene A has control rows 1 to 4 and B has 1, 2 and
    ''' 4, giving [1, 2, 4]. For an empty collection min exceeds max, so the result is empty.
    ''' </summary>
    Public Function GetRowsNoGapsAtAll(ByVal type As RowType) As Integer()
        If _CachedGetRowsNoGapsAtAll.ContainsKey(type) Then Return DirectCast(_CachedGetRowsNoGapsAtAll(type), Integer())
        Dim rowList As New ArrayList
        Dim MinRowNumber As Integer = MinRow(type)
        Dim MaxRowNumber As Integer = MaxRow(type)
        For RowNumber As Integer = MinRowNumber To MaxRowNumber
            Dim IsGap As Boolean = False

            For Each Gene As Gene In Me
                Select Case type
                    Case RowType.Control
                        If Not Gene.ControlCps.RowExists(RowNumber) Then IsGap = True : Exit For
                    Case RowType.Sample
                        If Not Gene.SampleCps.RowExists(RowNumber) Then IsGap = True : Exit For
                End Select
            Next

            If Not IsGap Then rowList.Add(RowNumber)

        Next
        _CachedGetRowsNoGapsAtAll(type) = Utility.ToIntegerArray(rowList)
        Return DirectCast(_CachedGetRowsNoGapsAtAll(type), Integer())
    End Function

    ''' <summary>
    ''' Keeps a row only if the given gene and every housekeeper have it. The range still spans all
    ''' genes, and the result is recomputed on each call rather than cached.
    ''' </summary>
    Public Function GetRowsNoGapsForGene(ByVal type As RowType, ByVal gene As Gene) As Integer()

        ' This is used to return the rows common to all of the genes for the randomisation

        Dim rowList As New ArrayList
        Dim MinRowNumber As Integer = MinRow(type)
        Dim MaxRowNumber As Integer = MaxRow(type)
        For RowNumber As Integer = MinRowNumber To MaxRowNumber
            Dim IsGap As Boolean = False
            Select Case type
                Case RowType.Control
                    If Not gene.ControlCps.RowExists(RowNumber) Then IsGap = True
                Case RowType.Sample
                    If Not gene.SampleCps.RowExists(RowNumber) Then IsGap = True
            End Select

            If Not IsGap Then
                For Each Housekeeper As Gene In Me.Housekeepers
                    Select Case type
                        Case RowType.Control
                            If Not Housekeeper.ControlCps.RowExists(RowNumber) Then IsGap = True : Exit For
                        Case RowType.Sample
                            If Not Housekeeper.SampleCps.RowExists(RowNumber) Then IsGap = True : Exit For
                    End Select
                Next
            End If
            If Not IsGap Then rowList.Add(RowNumber)

        Next
        Return Utility.ToIntegerArray(rowList)
    End Function

    ''' <summary>
    ''' Keyed by RowType and cleared by OnGenesChanged.
    ''' </summary>
    Private _CachedMaxRow As New Hashtable
    ''' <summary>
    ''' The highest MaxRow of the chosen Cp list over all genes.
    ''' </summary>
    Private Function MaxRow(ByVal type As RowType) As Integer
        If _CachedMaxRow.ContainsKey(type) Then Return CInt(_CachedMaxRow(type))
        Dim MaxRowAllGenes As Integer = System.Int32.MinValue ' In case you are looking for amp plots when this collection is empty
        Dim MaxRowThisGene As Integer
        For Each Gene As Gene In Me
            Select Case type
                Case RowType.Control
                    MaxRowThisGene = Gene.ControlCps.MaxRow
                Case RowType.Sample
                    MaxRowThisGene = Gene.SampleCps.MaxRow
            End Select
            If MaxRowThisGene > MaxRowAllGenes Then MaxRowAllGenes = MaxRowThisGene
        Next
        _CachedMaxRow(type) = MaxRowAllGenes
        Return MaxRowAllGenes
    End Function

    Private _CachedMinRow As New Hashtable
    ''' <summary>
    ''' The lowest MinRow of the chosen Cp list over all genes. It mirrors MaxRow, so an empty
    ''' collection yields a min above the max.
    ''' </summary>
    Private Function MinRow(ByVal type As RowType) As Integer
        If _CachedMinRow.ContainsKey(type) Then Return CInt(_CachedMinRow(type))
        Dim MinRowAllGenes As Integer = System.Int32.MaxValue ' in case this collection is empty
        Dim MinRowThisGene As Integer
        For Each Gene As Gene In Me
            Select Case type
                Case RowType.Control
                    MinRowThisGene = Gene.ControlCps.MinRow
                Case RowType.Sample
                    MinRowThisGene = Gene.SampleCps.MinRow
            End Select
            If MinRowThisGene < MinRowAllGenes Then MinRowAllGenes = MinRowThisGene
        Next
        _CachedMinRow(type) = MinRowAllGenes
        Return MinRowAllGenes
    End Function

    ''' <summary>
    ''' Has no parameters, but VB's relaxed delegate conversion lets it handle GeneChanged for every
    ''' hooked gene.
    ''' </summary>
    Private Sub FlagForUpdate()
        OnGenesChanged()
    End Sub

    Public Delegate Sub GenesChangedHandler(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event GenesChanged As GenesChangedHandler
    ' used for clearing cached min max values
    Private _CachedGetRowsNoGapsAtAll As New Hashtable
    ''' <summary>
    ''' Clears all three caches before raising the event, so listeners that query rows get values
    ''' computed from current data.
    ''' </summary>
    Protected Sub OnGenesChanged()
        _CachedMinRow.Clear()
        _CachedMaxRow.Clear()
        _CachedGetRowsNoGapsAtAll.Clear()
        RaiseEvent GenesChanged(Me, New EventArgs)

    End Sub
    Private Class RowTypeTuple
        Public Row As Integer
        Public CurrentType As RowType
        Public ProposedType As RowType
    End Class
End Class
