Option Strict On
Imports System.Web.UI

Namespace WebUi.Controls
''' <summary>
''' Typed list of TabPanelEntry objects built on CollectionBase. Add returns the new entry's index,
''' and the indexer casts stored items back to TabPanelEntry.
''' </summary>
Public Class TabPanelEntries
    Inherits CollectionBase

    Public Function Add(ByVal Value As TabPanelEntry) As Integer
        Return List.Add(Value)
    End Function

    Public Sub Remove(ByVal Value As TabPanelEntry)
        List.Remove(Value)
    End Sub

    Default Public Property Item(ByVal Index As Integer) As TabPanelEntry
        Get
            Return CType(List.Item(Index), TabPanelEntry)
        End Get
        Set(ByVal Value As TabPanelEntry)
            List.Item(Index) = Value
        End Set
    End Property
End Class
End Namespace
