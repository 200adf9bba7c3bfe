' LINQ to SQL entity class mapped to the dbo.Article table, with one property per column and a
' one-to-many link to StockMag rows. Each column setter compares the new value with its backing
' field and, only when they differ, raises PropertyChanging before the write and PropertyChanged
' with the property name after it. This lets a DataContext's change tracking see when an entity is
' about to change. The StockMags collection is created in the constructor with attach and detach
' callbacks, so adding or removing a StockMag also sets or clears that StockMag's Article
' reference.
Option Strict Off
Option Explicit On


Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.Article")>  _
Public Class Article
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared instance with an empty property name serves every PropertyChanging raise, so no
    ''' allocation happens per change; listeners learn only that this entity is about to change, not
    ''' which property.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _id As Long
    
    Private _idMod As Integer
    
    Private _idCoul As Integer
    
    Private _idTail As Integer
    
    Private _idLong As System.Nullable(Of Integer)
    
    Private _dernierPA As Decimal
    
    Private _codeB_EAN As String
    
    Private _visible As System.Nullable(Of Boolean)
    
    Private _StockMags As EntitySet(Of StockMag)
    
    Public Sub New()
        MyBase.New
        ' The collection must exist before any StockMag is added, and the two callbacks run
        ' whenever an item is added to or removed from it.
        Me._StockMags = New EntitySet(Of StockMag)(AddressOf Me.attach_StockMags, AddressOf Me.detach_StockMags)
    End Sub
    
    ''' <summary>
    ''' The database assigns this identity key; with IsDbGenerated and AutoSync.OnInsert the
    ''' generated value is read back into _id after an insert, so a new Article holds 0 until it is
    ''' saved.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_id", AutoSync:=AutoSync.OnInsert, DbType:="BigInt NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true)>  _
    Public Property id() As Long
        Get
            Return Me._id
        End Get
        Set
            ' The same guard is used by every scalar setter: assigning 5 over an existing 5 raises
            ' no event, so the entity is not seen as changed.
            If ((Me._id = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._id = value
                Me.SendPropertyChanged("id")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMod", DbType:="Int NOT NULL")>  _
    Public Property idMod() As Integer
        Get
            Return Me._idMod
        End Get
        Set
            If ((Me._idMod = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idMod = value
                Me.SendPropertyChanged("idMod")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idCoul", DbType:="Int NOT NULL")>  _
    Public Property idCoul() As Integer
        Get
            Return Me._idCoul
        End Get
        Set
            If ((Me._idCoul = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idCoul = value
                Me.SendPropertyChanged("idCoul")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idTail", DbType:="Int NOT NULL")>  _
    Public Property idTail() As Integer
        Get
            Return Me._idTail
        End Get
        Set
            If ((Me._idTail = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idTail = value
                Me.SendPropertyChanged("idTail")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idLong", DbType:="Int")>  _
    Public Property idLong() As System.Nullable(Of Integer)
        Get
            Return Me._idLong
        End Get
        Set
            ' Equals is used instead of = because = on two nullables yields Nothing when either
            ' side is Nothing; Equals gives True for Nothing vs Nothing and False for Nothing vs
            ' 3, so clearing or setting a null value is still detected.
            If (Me._idLong.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._idLong = value
                Me.SendPropertyChanged("idLong")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_dernierPA", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property dernierPA() As Decimal
        Get
            Return Me._dernierPA
        End Get
        Set
            If ((Me._dernierPA = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._dernierPA = value
                Me.SendPropertyChanged("dernierPA")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_codeB_EAN", DbType:="VarChar(15)")>  _
    Public Property codeB_EAN() As String
        Get
            Return Me._codeB_EAN
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side; Nothing and "" count as
            ' different, so replacing a null code with an empty string raises both events.
            If (String.Equals(Me._codeB_EAN, value) = false) Then
                Me.SendPropertyChanging
                Me._codeB_EAN = value
                Me.SendPropertyChanged("codeB_EAN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_visible", DbType:="Bit")>  _
    Public Property visible() As System.Nullable(Of Boolean)
        Get
            Return Me._visible
        End Get
        Set
            If (Me._visible.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._visible = value
                Me.SendPropertyChanged("visible")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' StockMag.idArt refers to this Article's id. The setter copies the given items into the
    ''' existing set with Assign instead of replacing the instance, so the attach and detach
    ''' callbacks stay wired.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Article_StockMag", Storage:="_StockMags", ThisKey:="id", OtherKey:="idArt")>  _
    Public Property StockMags() As EntitySet(Of StockMag)
        Get
            Return Me._StockMags
        End Get
        Set
            Me._StockMags.Assign(value)
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        ' The check reads the event's backing field, so nothing is raised when no handler is
        ' subscribed; it is called before the field write so handlers still see the old value.
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
    
    Private Sub attach_StockMags(ByVal entity As StockMag)
        ' The Article reports a pending change before the StockMag's back-reference is set, then
        ' the StockMag points at this Article.
        Me.SendPropertyChanging
        entity.Article = Me
    End Sub
    
    Private Sub detach_StockMags(ByVal entity As StockMag)
        ' Removing a StockMag from the set clears its back-reference, after the Article has
        ' reported a pending change.
        Me.SendPropertyChanging
        entity.Article = Nothing
    End Sub
End Class
