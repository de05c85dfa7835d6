' Keeps the gene set and scale mode as a file-backed document, letting Desktop.FileDocument run
' new, open and save and call back PerformNew, PerformOpen and PerformSave. Gene changes reach
' FlagForSave, which sets NeedsSave. That handler is reattached to the current genes each time the
' file document raises FileChanged. Opening passes the loaded XML through a CompatibilityEngine
' before reading the Rest root, and saving writes that same root with FileVersion, Genes and
' ScaleMode. BeforeSave and FileChanged from the file document are raised again to this class's
' own listeners.
Imports System.Xml

Public Class Document
    Public Event BeforeSave As BeforeSaveEventHandler
    ''' <summary>
    ''' Cancel is passed by reference, so a listener can set it to True to veto the save that
    ''' _FileDocument_BeforeSave forwards.
    ''' </summary>
    Public Delegate Sub BeforeSaveEventHandler(ByRef Cancel As Boolean)

    Public Event FileChanged(ByVal source As Object, ByVal e As EventArgs)

    Public Const CURRENT_FILE_VERSION As Double = 2

    Private _Genes As Genes
    Private WithEvents _FileDocument As Desktop.FileDocument
    Private _Host As Desktop.IFileDocumentHost

    Private _ScaleMode As Globals.ScaleConstants

    Public Sub New(ByVal Host As Desktop.IFileDocumentHost)
        _Host = Host
        _FileDocument = New Desktop.FileDocument(Host, AddressOf PerformNew, AddressOf PerformOpen, AddressOf PerformSave)

        _Genes = New Genes(Globals.GetDefaultMode)
        _ScaleMode = Globals.ScaleConstants.SC_LogScale
        AddHandler _Genes.GenesChanged, AddressOf FlagForSave
        ' A newly built document starts as not needing a save.
        _FileDocument.NeedsSave = False
    End Sub

    Public ReadOnly Property Genes() As Genes
        Get
            Return _Genes
        End Get
    End Property

    Public ReadOnly Property FileDocument() As Desktop.IFileDocument
        Get
            Return _FileDocument
        End Get
    End Property

    Public Property ScaleMode() As Globals.ScaleConstants
        Get
            Return _ScaleMode
        End Get
        Set(ByVal Value As Globals.ScaleConstants)
            _ScaleMode = Value
        End Set
    End Property

    Private Sub PerformNew()
        ' Only the old genes are detached here. The new ones get FlagForSave solely through
        ' _FileDocument_FileChanged.
        RemoveHandler _Genes.GenesChanged, AddressOf FlagForSave
        _Genes = New Genes(Globals.GetDefaultMode)
        GC.Collect()
    End Sub

    Private Sub PerformOpen(ByVal Filename As String)
        Dim doc As New VersionedXmlDocument
        doc.Load(Filename)
        Dim engine As New CompatibilityEngine
        ' create a new "parser" from the CompatibilityEngine
        ' and apply the transformer to the input xml to create a new xml
        Dim newXml As XmlDocument = engine.Parse(doc)

        Dim node As New Pivot.Xml.Node(newXml.OuterXml)
        Dim root As Pivot.Xml.Node = node.Child("Rest")

        If root Is Nothing Then
            Throw New Exception("Invalid file format.")
        End If

        ' FileVersion is compared as a Double, so a file marked 2 loads and one marked 2.5 is
        ' refused before the current genes are touched.
        If root.ChildValue("FileVersion").AsDouble > CURRENT_FILE_VERSION Then
            Throw New Exception("This file has been created with a more recent version of software. Please upgrade your software.")
        End If

        ' Detached only now, so a refused file leaves the current document tracking its changes.
        RemoveHandler _Genes.GenesChanged, AddressOf FlagForSave
        _Genes = New Genes(root.Child("Genes"))

        Try
            ' A missing or unreadable ScaleMode raises an exception, and the Catch turns it into
            ' the log scale default.
            _ScaleMode = CType(root.ChildValue("ScaleMode").AsInteger(), Globals.ScaleConstants)
        Catch ex As Exception
            _ScaleMode = Globals.ScaleConstants.SC_LogScale
        End Try

        RaiseEvent FileChanged(Me, New EventArgs)

        GC.Collect()
    End Sub

    Private Sub PerformSave(ByVal Filename As String)
        ' Close in the Finally releases the file even when writing the genes throws.
        Dim tw As New XmlTextWriter(Filename, System.Text.Encoding.UTF8)
        Try
            tw.Formatting = Formatting.Indented
            tw.WriteStartElement("Rest")
            tw.WriteElementString("FileVersion", CURRENT_FILE_VERSION)

            Genes.WriteXml(New Pivot.Xml.Writer(tw))
            ' Stored as the enum's integer value, which PerformOpen reads back with AsInteger.
            tw.WriteElementString("ScaleMode", CInt(ScaleMode))
            tw.WriteEndElement()
        Finally
            tw.Close()
        End Try
    End Sub

    Private Sub _FileDocument_BeforeSave(ByRef Cancel As Boolean) Handles _FileDocument.BeforeSave
        RaiseEvent BeforeSave(Cancel)
    End Sub

    Private Sub _FileDocument_FileChanged(ByVal source As Object, ByVal args As EventArgs) Handles _FileDocument.FileChanged
        ' From here on, any gene change marks the document as needing a save. A save keeps the same
        ' genes, so their handler is detached first to stay single.
        RemoveHandler _Genes.GenesChanged, AddressOf FlagForSave
        AddHandler _Genes.GenesChanged, AddressOf FlagForSave
        RaiseEvent FileChanged(source, args)
    End Sub

    Private Sub FlagForSave(ByVal Sender As Object, ByVal e As EventArgs)
        ' Sender and arguments are ignored, so any GenesChanged simply marks the document as
        ' needing a save.
        _FileDocument.NeedsSave = True
    End Sub

End Class
