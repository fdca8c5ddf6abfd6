' Stand-in for DevExpress XPO: an in-memory data layer with sessions, collections and criteria.
' Only the members this repository calls. Sessions of one data layer share object instances:
' the data layer keeps the committed objects, a session sees them plus its own new objects, minus
' its own deletions. DropChanges discards new and deleted objects and puts the objects the session
' loaded back to their last committed values.
Imports System.Collections
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.Data.Filtering

Namespace DevExpress.Xpo.DB
    Public Enum SortingDirection
        Ascending
        Descending
    End Enum
End Namespace

Namespace DevExpress.Xpo

    ''' <summary>A data layer: where committed objects live.</summary>
    Public Interface IDataLayer
    End Interface

    ''' <summary>Keeps committed objects in memory, per type. New one = fresh empty store.</summary>
    Public Class InMemoryDataLayer
        Implements IDataLayer
        Friend ReadOnly Store As New Dictionary(Of Type, List(Of XPBaseObject))
        Friend ReadOnly Lock As New Object
    End Class

    Public NotInheritable Class XpoDefault
        Private Shared _dataLayer As IDataLayer
        ''' <summary>The data layer used by sessions created without one; an empty in-memory one when unset.</summary>
        Public Shared Property DataLayer As IDataLayer
            Get
                If _dataLayer Is Nothing Then _dataLayer = New InMemoryDataLayer
                Return _dataLayer
            End Get
            Set(value As IDataLayer)
                _dataLayer = value
            End Set
        End Property
    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
    Public Class KeyAttribute
        Inherits Attribute
        Public ReadOnly Property AutoGenerate As Boolean
        Public Sub New()
        End Sub
        Public Sub New(autoGenerate As Boolean)
            Me.AutoGenerate = autoGenerate
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
    Public Class AssociationAttribute
        Inherits Attribute
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Property Or AttributeTargets.Field)>
    Public Class NonPersistentAttribute
        Inherits Attribute
    End Class

    Public Class SortProperty
        Public Property [Property] As CriteriaOperator
        Public Property Direction As DB.SortingDirection
        Public Sub New(propertyName As String, direction As DB.SortingDirection)
            Me.New(New OperandProperty(propertyName), direction)
        End Sub
        Public Sub New([property] As CriteriaOperator, direction As DB.SortingDirection)
            Me.Property = [property]
            Me.Direction = direction
        End Sub
    End Class

    ''' <summary>Base of persistent classes: constructed in a session, which then holds it as new.</summary>
    Public MustInherit Class XPBaseObject
        Private _session As Session
        Friend CommittedValues As Object()
        Friend Removed As Boolean
        Private ReadOnly _collections As New Dictionary(Of String, Object)

        Protected Sub New(session As Session)
            _session = If(session, New Session)
            Dim keyProp = Metadata.KeyProperty(Me.GetType)
            If keyProp IsNot Nothing Then
                ' A Guid key gets a fresh Guid here even when its Key attribute does not ask for
                ' generation. In XPO, a key without AutoGenerate is left for the code to set.
                If keyProp.PropertyType Is GetType(Guid) Then
                    keyProp.SetValue(Me, Guid.NewGuid)
                ElseIf keyProp.PropertyType Is GetType(Integer) AndAlso keyProp.GetCustomAttribute(Of KeyAttribute).AutoGenerate Then
                    keyProp.SetValue(Me, _session.NextIntegerKey(Me.GetType, keyProp))
                End If
            End If
            _session.RegisterNew(Me)
        End Sub

        <Browsable(False)>
        Public ReadOnly Property Session As Session
            Get
                Return _session
            End Get
        End Property

        Friend Sub Bind(session As Session)
            _session = session
        End Sub

        ''' <summary>True once the object's deletion is committed.</summary>
        <Browsable(False)>
        Public ReadOnly Property IsDeleted As Boolean
            Get
                Return _session.IsDeleted(Me)
            End Get
        End Property

        ''' <summary>The association collection behind propertyName (Association attributes name both ends).</summary>
        Protected Function GetCollection(Of T)(propertyName As String) As XPCollection(Of T)
            Dim c As Object = Nothing
            If Not _collections.TryGetValue(propertyName, c) Then
                Dim assoc = Me.GetType.GetProperty(propertyName).GetCustomAttribute(Of AssociationAttribute)
                Dim backRef = GetType(T).GetProperties.First(Function(p) Not Metadata.IsCollection(p.PropertyType) AndAlso
                    p.GetCustomAttribute(Of AssociationAttribute) IsNot Nothing AndAlso p.GetCustomAttribute(Of AssociationAttribute).Name = assoc.Name)
                c = New XPCollection(Of T)(Me, backRef)
                _collections(propertyName) = c
            End If
            Return DirectCast(c, XPCollection(Of T))
        End Function
    End Class

    ''' <summary>Reflection helpers: key and persistent properties of a class.</summary>
    Friend NotInheritable Class Metadata
        Private Shared ReadOnly _keys As New Dictionary(Of Type, PropertyInfo)
        Private Shared ReadOnly _persistent As New Dictionary(Of Type, PropertyInfo())

        Friend Shared Function KeyProperty(t As Type) As PropertyInfo
            SyncLock _keys
                Dim p As PropertyInfo = Nothing
                If Not _keys.TryGetValue(t, p) Then
                    p = t.GetProperties.FirstOrDefault(Function(x) x.GetCustomAttribute(Of KeyAttribute)(True) IsNot Nothing)
                    _keys(t) = p
                End If
                Return p
            End SyncLock
        End Function

        Friend Shared Function IsCollection(t As Type) As Boolean
            Return t IsNot GetType(String) AndAlso GetType(IEnumerable).IsAssignableFrom(t)
        End Function

        ''' <summary>Read/write properties of the data class that are stored (not collections, not NonPersistent).</summary>
        Friend Shared Function PersistentProperties(t As Type) As PropertyInfo()
            SyncLock _persistent
                Dim ps As PropertyInfo() = Nothing
                If Not _persistent.TryGetValue(t, ps) Then
                    ps = t.GetProperties.Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters.Length = 0 AndAlso
                        p.DeclaringType IsNot GetType(XPBaseObject) AndAlso Not IsCollection(p.PropertyType) AndAlso
                        p.GetCustomAttribute(Of NonPersistentAttribute)(True) Is Nothing).ToArray
                    _persistent(t) = ps
                End If
                Return ps
            End SyncLock
        End Function

        Friend Shared Function Capture(o As XPBaseObject) As Object()
            Return PersistentProperties(o.GetType).Select(Function(p) p.GetValue(o)).ToArray
        End Function

        Friend Shared Sub Restore(o As XPBaseObject, values As Object())
            Dim ps = PersistentProperties(o.GetType)
            For i = 0 To ps.Length - 1
                ps(i).SetValue(o, values(i))
            Next
        End Sub

        ''' <summary>A persistent object stands for its key in comparisons.</summary>
        Friend Shared Function KeyOrValue(v As Object) As Object
            If TypeOf v Is XPBaseObject Then
                Dim kp = KeyProperty(v.GetType)
                If kp IsNot Nothing Then Return kp.GetValue(v)
            End If
            Return v
        End Function
    End Class

    ''' <summary>A session: a view of the data layer plus its own uncommitted new and deleted objects.</summary>
    Public Class Session
        Implements IDisposable

        Private ReadOnly _layer As InMemoryDataLayer
        Private ReadOnly _new As New List(Of XPBaseObject)
        Private ReadOnly _deleted As New HashSet(Of XPBaseObject)
        Private ReadOnly _loaded As New HashSet(Of XPBaseObject)

        Public Sub New()
            Me.New(XpoDefault.DataLayer)
        End Sub

        Public Sub New(dataLayer As IDataLayer)
            _layer = DirectCast(If(dataLayer, XpoDefault.DataLayer), InMemoryDataLayer)
        End Sub

        Public ReadOnly Property DataLayer As IDataLayer
            Get
                Return _layer
            End Get
        End Property

        Friend Sub RegisterNew(o As XPBaseObject)
            _new.Add(o)
        End Sub

        ''' <summary>An object this session returns belongs to it from then on (its Session, DropChanges).</summary>
        Friend Function Track(Of T)(o As T) As T
            Dim b = TryCast(o, XPBaseObject)
            If b IsNot Nothing Then
                ' The same instance moves to whichever session returned it last, so its Session
                ' property changes. In XPO, each session loads its own instance of a persistent
                ' object, and that instance stays with the session.
                b.Bind(Me)
                _loaded.Add(b)
                If b.CommittedValues Is Nothing AndAlso Not _new.Contains(b) Then b.CommittedValues = Metadata.Capture(b)
            End If
            Return o
        End Function

        Friend Function IsDeleted(o As XPBaseObject) As Boolean
            Return o.Removed OrElse _deleted.Contains(o)
        End Function

        ''' <summary>Committed objects of type t (and subtypes), plus this session's new ones, minus its deletions.</summary>
        Friend Function View(t As Type) As List(Of XPBaseObject)
            Dim result As New List(Of XPBaseObject)
            SyncLock _layer.Lock
                For Each kv In _layer.Store
                    If t.IsAssignableFrom(kv.Key) Then result.AddRange(kv.Value)
                Next
            End SyncLock
            result.AddRange(_new.Where(Function(o) t.IsInstanceOfType(o)))
            result.RemoveAll(Function(o) _deleted.Contains(o))
            Return result
        End Function

        Friend Function Query(Of T)(criteria As CriteriaOperator, sorting As SortProperty(), Optional filter As Func(Of XPBaseObject, Boolean) = Nothing) As List(Of T)
            Dim rows As IEnumerable(Of XPBaseObject) = View(GetType(T)).Where(Function(o) (filter Is Nothing OrElse filter(o)) AndAlso CriteriaOperator.Fits(criteria, o))
            If sorting IsNot Nothing Then
                Dim ordered As IOrderedEnumerable(Of XPBaseObject) = Nothing
                For Each s In sorting.Where(Function(x) x IsNot Nothing)
                    Dim key As Func(Of XPBaseObject, Object) = Function(o) Metadata.KeyOrValue(s.Property.Evaluate(o))
                    If ordered Is Nothing Then
                        ordered = If(s.Direction = DB.SortingDirection.Ascending, rows.OrderBy(key, Comparer(Of Object).Default), rows.OrderByDescending(key, Comparer(Of Object).Default))
                    Else
                        ordered = If(s.Direction = DB.SortingDirection.Ascending, ordered.ThenBy(key, Comparer(Of Object).Default), ordered.ThenByDescending(key, Comparer(Of Object).Default))
                    End If
                Next
                If ordered IsNot Nothing Then rows = ordered
            End If
            Return rows.Select(Function(o) Track(DirectCast(CObj(o), T))).ToList
        End Function

        Friend Function NextIntegerKey(t As Type, keyProp As PropertyInfo) As Integer
            Dim keys = View(t).Select(Function(o) CInt(keyProp.GetValue(o)))
            Return If(keys.Any, keys.Max, 0) + 1
        End Function

        Public Function GetObjectByKey(Of T)(key As Object) As T
            If key Is Nothing Then Return Nothing
            Dim kp = Metadata.KeyProperty(GetType(T))
            Dim k = CriteriaOperator.ConvertTo(Metadata.KeyOrValue(key), kp.PropertyType)
            Dim found = View(GetType(T)).FirstOrDefault(Function(o) Object.Equals(kp.GetValue(o), k))
            If found Is Nothing Then Return Nothing
            Return Track(DirectCast(CObj(found), T))
        End Function

        Public Function FindObject(Of T)(criteria As CriteriaOperator) As T
            Return Query(Of T)(criteria, Nothing).FirstOrDefault
        End Function

        ''' <summary>Marks an object, or every object of a collection, as deleted in this session.</summary>
        Public Sub Delete(objectOrCollection As Object)
            If TypeOf objectOrCollection Is XPBaseObject Then
                Dim o = DirectCast(objectOrCollection, XPBaseObject)
                If _new.Remove(o) Then Return
                _deleted.Add(o)
            ElseIf TypeOf objectOrCollection Is IEnumerable Then
                For Each o In DirectCast(objectOrCollection, IEnumerable).Cast(Of Object).ToList
                    Delete(o)
                Next
            End If
        End Sub

        ''' <summary>New, changed and deleted objects reach the data layer.</summary>
        Public Sub CommitChanges()
            SyncLock _layer.Lock
                For Each o In _new
                    Dim list As List(Of XPBaseObject) = Nothing
                    If Not _layer.Store.TryGetValue(o.GetType, list) Then
                        list = New List(Of XPBaseObject)
                        _layer.Store(o.GetType) = list
                    End If
                    list.Add(o)
                    _loaded.Add(o)
                Next
                For Each o In _deleted
                    Dim list As List(Of XPBaseObject) = Nothing
                    If _layer.Store.TryGetValue(o.GetType, list) Then list.Remove(o)
                    o.Removed = True
                    _loaded.Remove(o)
                Next
            End SyncLock
            _new.Clear()
            _deleted.Clear()
            For Each o In _loaded
                o.CommittedValues = Metadata.Capture(o)
            Next
        End Sub

        ''' <summary>Discards new and deleted objects, and restores loaded objects to their committed values.</summary>
        Public Sub DropChanges()
            _loaded.ExceptWith(_new)
            _new.Clear()
            _deleted.Clear()
            For Each o In _loaded
                If o.CommittedValues IsNot Nothing Then Metadata.Restore(o, o.CommittedValues)
            Next
        End Sub

        ''' <summary>
        ''' Dispose does nothing in this stub. XPO's Session releases its resources here, and a
        ''' disposed session can no longer be used.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' UnitOfWork adds nothing to Session here, because every session in this stub already holds
    ''' its new and deleted objects until CommitChanges. In XPO, a plain Session outside an explicit
    ''' transaction writes an object when its Save is called and deletes it at once on Delete.
    ''' </summary>
    Public Class UnitOfWork
        Inherits Session
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(dataLayer As IDataLayer)
            MyBase.New(dataLayer)
        End Sub
    End Class

    ''' <summary>
    ''' A collection of persistent objects. Made from a session and criteria, it loads on first use
    ''' and then keeps its list; as an association (owner's GetCollection) it always shows the
    ''' objects whose back reference is the owner, and Add / Remove set / clear that reference.
    ''' </summary>
    Public Class XPCollection(Of T)
        Implements IList, IEnumerable(Of T)

        Private ReadOnly _session As Session
        Private ReadOnly _criteria As CriteriaOperator
        Private ReadOnly _sorting As SortProperty()
        Private _list As List(Of T)
        Private ReadOnly _owner As XPBaseObject
        Private ReadOnly _backRef As PropertyInfo

        Public Property DeleteObjectOnRemove As Boolean

        Public Sub New(session As Session)
            Me.New(session, Nothing)
        End Sub

        Public Sub New(session As Session, criteria As CriteriaOperator, ParamArray sorting As SortProperty())
            _session = session
            _criteria = criteria
            _sorting = sorting
        End Sub

        Friend Sub New(owner As XPBaseObject, backRef As PropertyInfo)
            _owner = owner
            _backRef = backRef
        End Sub

        Public ReadOnly Property Session As Session
            Get
                Return If(_owner IsNot Nothing, _owner.Session, _session)
            End Get
        End Property

        Private Function Items() As List(Of T)
            If _owner IsNot Nothing Then
                Return Session.Query(Of T)(Nothing, Nothing, Function(o) _backRef.GetValue(o) Is _owner)
            End If
            If _list Is Nothing Then _list = _session.Query(Of T)(_criteria, _sorting)
            _list.RemoveAll(Function(o) _session.IsDeleted(DirectCast(CObj(o), XPBaseObject)))
            Return _list
        End Function

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return Items()(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return Items().Count
            End Get
        End Property

        Public Function Add(newObject As T) As Integer
            Dim list = Items()
            If _owner IsNot Nothing Then
                _backRef.SetValue(newObject, _owner)
                Return Items().IndexOf(newObject)
            End If
            If Not list.Contains(newObject) Then list.Add(newObject)
            Return list.IndexOf(newObject)
        End Function

        Public Function Remove(theObject As T) As Boolean
            Dim found = Items().Contains(theObject)
            If _owner IsNot Nothing Then
                If found Then _backRef.SetValue(theObject, Nothing)
            Else
                _list.Remove(theObject)
            End If
            If found AndAlso DeleteObjectOnRemove Then Session.Delete(theObject)
            Return found
        End Function

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items().ToList.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

#Region "IList, for data binding"
        Private Property IList_Item(index As Integer) As Object Implements IList.Item
            Get
                Return Item(index)
            End Get
            Set(value As Object)
                Throw New NotSupportedException
            End Set
        End Property
        Private ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        Private ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property
        Private Function IList_Add(value As Object) As Integer Implements IList.Add
            Return Add(DirectCast(value, T))
        End Function
        Private Function Contains(value As Object) As Boolean Implements IList.Contains
            Return Items().Contains(DirectCast(value, T))
        End Function
        Private Sub Clear() Implements IList.Clear
            For Each o In Items().ToList
                Remove(o)
            Next
        End Sub
        Private Function IndexOf(value As Object) As Integer Implements IList.IndexOf
            Return Items().IndexOf(DirectCast(value, T))
        End Function
        Private Sub Insert(index As Integer, value As Object) Implements IList.Insert
            Add(DirectCast(value, T))
        End Sub
        Private Sub IList_Remove(value As Object) Implements IList.Remove
            Remove(DirectCast(value, T))
        End Sub
        Private Sub RemoveAt(index As Integer) Implements IList.RemoveAt
            Remove(Item(index))
        End Sub
        Private Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            DirectCast(Items(), ICollection).CopyTo(array, index)
        End Sub
#End Region
    End Class
End Namespace
