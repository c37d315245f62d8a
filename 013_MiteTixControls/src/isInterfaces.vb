' Collects controls whose values fail validation as RedFlagItem entries in named dictionaries
' keyed by control ID. RedFlagListManager keeps one RedFlagList per ID, created on first request,
' with the main list made up front; RedFlagImpl points at that main list by default. A RedFlagList
' can scan a container's child controls that implement IRedFlagable. It adds an item for each
' enabled control whose value is invalid and optionally drops entries for the rest, or it removes
' them all. Insert hooks keep each key a non-empty string equal to the item's ControlID.
Option Explicit On

Imports System
Imports System.Collections
Imports System.Reflection
Imports System.ComponentModel
Imports MiteTix.BusinessObjects

''' <summary>
''' Gives IRedFlagable implementers shared storage for list ID, container and description plus a
''' helper that builds items; the parameterless members it cannot supply throw
''' InvalidOperationException.
''' </summary>
Friend Class RedFlagImpl
    Implements IRedFlagable

    Private _RedFlagListID As String
    Private _Container As String
    Private _Description As String

    Public Sub New()
        ' New instances target the list RedFlagListManager registers under MainListName until
        ' RedFlagListID is changed.
        Me._RedFlagListID = RedFlagListManager.MainListName
    End Sub

    Public Property RedFlagListID() As String Implements IRedFlagable.RedFlagListID
        Get
            Return _RedFlagListID
        End Get
        Set(ByVal Value As String)
            _RedFlagListID = Value
        End Set
    End Property

    Public Function GetRedFlagList() As RedFlagList Implements IRedFlagable.GetRedFlagList

        ' This requires implementing class to implement
        ' it.

    End Function

    Public Property ContainerName() As String Implements IRedFlagable.ContainerName
        Get
            Return Me._Container
        End Get
        Set(ByVal Value As String)
            Me._Container = Value
        End Set
    End Property

    Public Property Description() As String Implements IRedFlagable.Description
        Get
            Return Me._Description
        End Get
        Set(ByVal Value As String)
            Me._Description = Value
        End Set
    End Property


    Public Function CreateRedFlagItem(ByVal Name As String, _
                                       ByVal ContainerName As String, _
                                       ByVal Description As String, _
                                       ByVal CurrentValue As String, _
                                       ByVal MaxAllowed As String, _
                                       ByVal MinAllowed As String, _
                                       ByVal Length As Integer, _
                                       ByRef c As Control) As RedFlagItem

        Dim retVal As New RedFlagItem
        retVal.ControlID = Name
        retVal.Container = ContainerName
        retVal.Description = Description
        retVal.CurrentValue = CurrentValue
        retVal.MaxAllowed = MaxAllowed
        retVal.MinAllowed = MinAllowed
        retVal.Length = Length
        retVal.Control = c
        ' Min/max checking applies only when both bounds are non-empty, e.g. MaxAllowed "10" with
        ' MinAllowed "" gives False; a Length of 0 or less likewise turns the length check off.
        retVal.IsMinMaxApplicable = (MaxAllowed.Length > 0 And _
                                     MinAllowed.Length > 0)
        retVal.IsLengthApplicable = (Length > 0)

        Return retVal
    End Function

    Public Function CreateRedFlagItem() As RedFlagItem Implements IRedFlagable.CreateRedFlagItem

        Throw New InvalidOperationException("RedFlagImpl doesn't know how to impl CreateRedFlagItem")

    End Function

    Public Function IsValueValid() As Boolean Implements IRedFlagable.IsValueValid

        Throw New InvalidOperationException("RedFlagImpl doesn't know how to impl IsValueValid")

    End Function

    Public Function IsRedFlagEnabled() As Boolean Implements IRedFlagable.IsRedFlagEnabled

        Throw New InvalidOperationException("RedFlagImpl doesn't know how to impl IsRedFlagEnabled")

    End Function

End Class

''' <summary>
''' Plain data record for one flagged control; its ControlID serves as the key wherever it is added
''' to a RedFlagList.
''' </summary>
Public Class RedFlagItem

    Public ControlID As String
    Public Container As String
    Public Description As String
    Public CurrentValue As String
    Public MaxAllowed As String
    Public MinAllowed As String
    Public Length As Integer
    Public IsMinMaxApplicable As Boolean = False
    Public IsLengthApplicable As Boolean = False

    Public Control As Control

End Class

Public Class RedFlagList
    Inherits DictionaryBase

    Private _id As String

    ''' <summary>
    ''' Private so every list must be built through the ID overload, which rejects an empty ID.
    ''' </summary>
    Private Sub New()
        'No public construtor, and we want to ensure ID
        'is provided
    End Sub

    Public Sub New(ByVal ID As String)
        If ID.Length = 0 Then
            Throw New ArgumentException("Invalid ID")
        End If
        _id = ID
    End Sub

    Default Public Property Item(ByVal key As String) As RedFlagItem
        Get
            ' Casts the stored value back; a missing key yields Nothing, since the inner Hashtable
            ' returns Nothing for absent keys.
            Return CType(MyBase.Dictionary(key), RedFlagItem)
        End Get
        Set(ByVal Value As RedFlagItem)
            ' Unlike Add, assignment through this indexer is checked by OnSet and OnValidate,
            ' which test only types, so the key/ControlID match is not enforced here.
            MyBase.Dictionary(key) = Value
        End Set
    End Property

    Public ReadOnly Property Keys() As ICollection
        Get
            Return MyBase.Dictionary.Keys
        End Get
    End Property

    Public ReadOnly Property Values() As ICollection
        Get
            Return MyBase.Dictionary.Values
        End Get
    End Property

    Public Sub Add(ByVal key As String, ByRef value As RedFlagItem)
        ' Throws if the key is already present; use AddOrUpdate to replace an entry.
        MyBase.Dictionary.Add(key, value)
    End Sub

    Public Sub AddOrUpdate(ByVal key As String, ByRef value As RedFlagItem)
        ' Replacement is done as remove-then-add rather than an indexer set so the new item passes
        ' OnInsert's key/ControlID check.
        If MyBase.Dictionary.Contains(key) Then
            MyBase.Dictionary.Remove(key)
        End If
        MyBase.Dictionary.Add(key, value)
    End Sub

    Public Sub Add(ByRef value As RedFlagItem)
        ' The key is taken from the item's ControlID, so it matches by construction; an empty
        ' ControlID is still rejected by OnInsert.
        MyBase.Dictionary.Add(value.ControlID, value)
    End Sub

    Public Sub AddOrUpdate(ByRef value As RedFlagItem)
        If MyBase.Dictionary.Contains(value.ControlID) Then
            MyBase.Dictionary.Remove(value.ControlID)
        End If
        MyBase.Dictionary.Add(value.ControlID, value)
    End Sub

    Public Function Contains(ByVal key As String) As Boolean
        Return MyBase.Dictionary.Contains(key)
    End Function

    Public Sub Remove(ByVal key As String)
        MyBase.Dictionary.Remove(key)
    End Sub

    Protected Overrides Sub OnInsert(ByVal key As Object, _
                                         ByVal value As Object)
        ' Runs before each Add: the key must be a non-empty String, the value a RedFlagItem, and
        ' the key equal to that item's ControlID; otherwise the ArgumentException leaves the
        ' dictionary unchanged.
        If Not GetType(String).IsAssignableFrom(key.GetType) Then
            Throw New ArgumentException("key must be of type String.", "key")
        ElseIf CStr(key).Length = 0 Then
            Throw New ArgumentException("Key/ControlID is of length 0.", "key")
        ElseIf Not GetType(RedFlagItem).IsAssignableFrom(value.GetType) Then
            Throw New ArgumentException("value must be of type RedFlagItem.", "value")
        ElseIf Not CStr(key).Equals(CType(value, RedFlagItem).ControlID) Then
            Throw New ArgumentException("Key must be equal to RedFlagItem's ControlID.")
        End If

    End Sub

    Protected Overrides Sub OnRemove(ByVal key As Object, _
        ByVal value As Object)
        If Not GetType(String).IsAssignableFrom(key.GetType) Then
            Throw New ArgumentException("key must be of type String.", "key")
        End If

    End Sub

    Protected Overrides Sub OnSet(ByVal key As Object, _
                                    ByVal oldValue As Object, _
                                    ByVal newValue As Object)
        If Not GetType(String).IsAssignableFrom(key.GetType) Then
            Throw New ArgumentException("key must be of type String.", "key")
        ElseIf Not GetType(RedFlagItem).IsAssignableFrom(newValue.GetType) Then
            Throw New ArgumentException("newValue must be of type RedFlagItem.", "newValue")
        End If

    End Sub

    Protected Overrides Sub OnValidate(ByVal key As Object, _
                                           ByVal value As Object)
        If Not GetType(String).IsAssignableFrom(key.GetType) Then
            Throw New ArgumentException("key must be of type String.", "key")
        ElseIf Not GetType(RedFlagItem).IsAssignableFrom(value.GetType) Then
            Throw New ArgumentException("value must be of type RedFlagItem.", "value")
        End If

    End Sub

    Public Function GetSoftLandingDlg() As SoftLanding
        Return New SoftLanding(Me)
    End Function

#Region "Container Based Adding Methods"

#Region "Add From Container Methods"
    ''' <summary>
    ''' Walks only the direct children of cc; a child implementing IRedFlagable is judged itself and
    ''' its own children are not visited, while other children are descended into only when
    ''' Recursively is True.
    ''' </summary>
    Private Sub AddFromControlWithChildren(ByRef cc As Control, _
                                           ByVal Recursively As Boolean, _
                                           ByVal RemoveIfExists As Boolean, _
                                           ByVal DoNotCheckEnabled As Boolean)

        Dim c As Control
        Dim I As Integer
        Dim ir As IRedFlagable
        Dim bEnabled As Boolean

        For I = 0 To cc.Controls.Count - 1
            c = cc.Controls(I)
            If TypeOf (c) Is IRedFlagable Then
                ir = CType(c, IRedFlagable)
                If Not ir Is Nothing Then
                    bEnabled = True
                    ' DoNotCheckEnabled keeps bEnabled True, so the control's IsRedFlagEnabled is
                    ' never consulted.
                    If Not DoNotCheckEnabled Then
                        bEnabled = ir.IsRedFlagEnabled()
                    End If
                    ' An enabled control with an invalid value gets a fresh item via AddOrUpdate,
                    ' replacing any earlier one with the same ControlID; otherwise, with
                    ' RemoveIfExists, a stale entry is dropped.
                    If bEnabled AndAlso Not (ir.IsValueValid()) Then
                        AddOrUpdate(ir.CreateRedFlagItem())
                    ElseIf RemoveIfExists Then
                        ' Removal looks up c.Name, so it only finds entries whose ControlID equals
                        ' the control's Name.
                        If Contains(c.Name) Then
                            Remove(c.Name)
                        End If
                    End If
                End If
            ElseIf Recursively Then
                If c.Controls.Count > 0 Then
                    AddFromControlWithChildren(c, _
                               Recursively, _
                               RemoveIfExists, _
                               DoNotCheckEnabled)
                End If
            End If
        Next

    End Sub

    Public Sub AddFromContainer(ByRef c As Control, _
                                ByVal Recursively As Boolean, _
                                Optional ByVal RemoveIfExists As Boolean = False, _
                                Optional ByVal DoNotCheckEnabled As Boolean = False)
        ' A Nothing container is ignored rather than raising an error.
        If Not c Is Nothing Then
            AddFromControlWithChildren(c, _
                                       Recursively, _
                                       RemoveIfExists, _
                                       DoNotCheckEnabled)
        End If
    End Sub

#End Region

#Region "Remove By Container"

    Private Function MyindexOf(ByVal MyKey As Object, _
                               ByVal searchkey As Object) As Integer
        Dim it As Integer
        Dim ViewIndex As Integer

        For it = 1 To Me.Dictionary.Count
            If Me.Dictionary.Item(it) = searchkey Then
                ViewIndex = it
                Exit For
            End If
        Next

        Return ViewIndex
    End Function

    ''' <summary>
    ''' Drops every flagged entry found under cc by control Name without asking about validity or
    ''' enabled state; the traversal rules match AddFromControlWithChildren.
    ''' </summary>
    Private Sub RemoveFromControlWithChildren(ByRef cc As Control, _
             ByVal Recursively As Boolean)

        Dim c As Control
        Dim I As Integer
        Dim ir As IRedFlagable

        For I = 0 To cc.Controls.Count - 1
            c = cc.Controls(I)
            If TypeOf (c) Is IRedFlagable Then
                ir = CType(c, IRedFlagable)
                If Not ir Is Nothing Then
                    If Contains(c.Name) Then
                        Remove(c.Name)
                    End If
                End If
            ElseIf Recursively Then
                If c.Controls.Count > 0 Then
                    RemoveFromControlWithChildren(c, Recursively)
                End If
            End If
        Next
    End Sub

    Public Sub RemoveFromContainer(ByRef c As Control, _
                                   ByVal Recursively As Boolean)
        If Not c Is Nothing Then
            RemoveFromControlWithChildren(c, Recursively)
        End If
    End Sub

#End Region

#End Region

End Class

''' <summary>
''' Process-wide registry of RedFlagList instances keyed by ID, held in one shared Hashtable.
''' </summary>
Public Module RedFlagListManager
    Public Const MainListName As String = "main"

    Private col As Hashtable = New Hashtable()


    ''' <summary>
    ''' The module's shared constructor runs before any of its methods do and creates the main list,
    ''' so GetList(MainListName) finds it already present.
    ''' </summary>
    Sub New()
        GetList(MainListName)
    End Sub

    Public Function GetList(ByVal ID As String) As RedFlagList
        ' An empty ID returns Nothing instead of reaching RedFlagList's constructor, which would
        ' throw for it.
        If ID.Length = 0 Then
            GetList = Nothing
            Exit Function
        End If

        Dim retList As Object = col.Item(ID)
        ' Lists are created lazily and cached, so repeated calls with the same ID return the same
        ' instance, e.g. two GetList("orders") calls share one list.
        If retList Is Nothing Then
            retList = New RedFlagList(ID)
            col.Add(ID, retList)
        End If

        GetList = CType(retList, RedFlagList)
    End Function
End Module
