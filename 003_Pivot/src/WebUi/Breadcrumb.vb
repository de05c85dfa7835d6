Namespace WebUi
	<Serializable()> Public Class Breadcrumbs
		Inherits System.Collections.CollectionBase

		Public Sub DebugPrintList()
			Dim i As Long
			For i = 0 To MyBase.InnerList.Count - 1
			Next i
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Breadcrumbs As Breadcrumbs)
			Me.New()
			' Only the references are copied. Adding to or removing from either list later leaves
			' the other unchanged.
			MyBase.InnerList.AddRange(Breadcrumbs)
		End Sub

		Public Function Add(ByVal Breadcrumb As Breadcrumb) As Breadcrumbs
			MyBase.InnerList.Add(Breadcrumb)
			Return Me
		End Function

		Public Function AddRange(ByVal Breadcrumbs As Breadcrumbs) As Breadcrumbs
			MyBase.InnerList.AddRange(Breadcrumbs)
			Return Me
		End Function

		Public Sub Remove(ByVal Breadcrumb As Breadcrumb)
			MyBase.InnerList.Remove(Breadcrumb)
		End Sub

		Default Public Property Item(ByVal Index As Integer) As Breadcrumb
			Get
				Return CType(MyBase.InnerList.Item(Index), Breadcrumb)
			End Get
			Set(ByVal Value As Breadcrumb)
				MyBase.InnerList.Item(Index) = Value
			End Set
		End Property

		''' <summary>
		''' Returns the first crumb whose FullUrl equals Url exactly, or Nothing.
		''' </summary>
		Public Function Find(ByVal Url As String) As Breadcrumb
			Dim Breadcrumb As Breadcrumb
			For Each Breadcrumb In Me
				If Breadcrumb.FullUrl = Url Then
					Return Breadcrumb
				End If
			Next

			Return Nothing
		End Function

		Public Function Clone() As Breadcrumbs
			Return New Breadcrumbs(Me)
		End Function
	End Class

	<Serializable()> Public Class Breadcrumb
		Public ReadOnly Text As String
		Public ReadOnly FullUrl As String

		Public Sub New(ByVal Text As String, ByVal FullUrl As String)
			Me.Text = Text
			Me.FullUrl = FullUrl
		End Sub

	End Class

	' The purpose of this class is to hold onto a large number of big unstorable values. When storing
	' breadcrumbs, the url string gets stored with the miniature value that's used to look up the big
	' unstorable values, and the big unstorable values are stored here.

	' It is a circular queue. When saving breadcrumbs, the miniature value added to the url string is
	' stored here. Revisiting the page simply looks up the large values via the miniature value. This
	' design explains the limitations of this store, which are:
	'	1) If someone backtracks far enough, the value has been overwritten and they get a 404.
	'	2) If someone creates two or more parallel paths, the code autodestructs. (To combat, use a
	'		Hash and a nowhere near well-tested algorithm to guarantee the lifetime of values.)

	<Serializable()> Public Class SessionStore

		Private _Entries() As Entry
		Private _NextIndex As Integer
		Private _Random As New System.Random()

		Public Sub DebugPrintList()
			Dim i As Long
			For i = _Entries.GetLowerBound(0) To _Entries.GetUpperBound(0)
				If Not _Entries(i) Is Nothing Then
					If TypeOf _Entries(i).Data Is Breadcrumbs Then
						_Entries(CInt(i)).Data.DebugPrintList()
					End If
				End If
			Next i
		End Sub

		''' <summary>
		''' Capacity must be at least 1. With 0 the array is empty and Store fails on its first
		''' write.
		''' </summary>
		Public Sub New(ByVal Capacity As Integer)
			ReDim _Entries(Capacity - 1)
			DebugPrintList()
			_NextIndex = 0
		End Sub

		Public Function Store(ByVal Data As Object) As Entry
			' A lookup needs both the slot index and this random key, so an index whose slot has
			' since been reused no longer matches.
			Dim Result As New Entry(_NextIndex, _Random.Next(), Data)
			_Entries(_NextIndex) = Result
			' The index wraps around: with capacity 3 the slots are used in the order 0, 1, 2, 0,
			' 1 and so on.
			_NextIndex = (_NextIndex + 1) Mod _Entries.Length
			DebugPrintList()
			Return Result
		End Function

		Public Sub Remove(ByVal Index As Integer)
			' A new random key is written instead of clearing the slot, so entries handed out
			' earlier for this slot stop matching.
			_Entries(Index) = New Entry(Index, _Random.Next(), Nothing)
		End Sub

		''' <summary>
		''' Never returns Nothing. An empty slot or a wrong key gives a new entry with Data set to
		''' Nothing, and that entry is not stored.
		''' </summary>
		Public Function Item(ByVal Index As Integer, ByVal Key As Integer) As Entry
			If _Entries(Index) Is Nothing Then
				Return New Entry(Index, Key, Nothing)
			ElseIf _Entries(Index).Key <> Key Then
				Return New Entry(Index, Key, Nothing)
			Else
				Return _Entries(Index)
			End If
		End Function

		<Serializable()> Public Class Entry
			Public ReadOnly Index As Integer
			Public ReadOnly Key As Integer
			Public ReadOnly Data As Object

			Public Sub New(ByVal Index As Integer, ByVal Key As Integer, ByVal Data As Object)
				Me.Index = Index
				Me.Key = Key
				Me.Data = Data
			End Sub
		End Class
	End Class

End Namespace
