Option Strict Off
Option Explicit On

''' <summary>
''' LINQ to SQL entity for dbo.StockMag: the stock and prices of one Article in one shop.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.StockMag")>  _
Public Class StockMag
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared event argument with an empty property name serves every PropertyChanging
    ''' event, so a listener learns that some property of this row is about to change, but not which
    ''' one.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' idMag and idArt are both mapped with IsPrimaryKey, so together they form the key: one row
    ''' for each pair of shop and Article.
    ''' </summary>
    Private _idMag As Integer
    
    Private _idArt As Long
    
    Private _quantite As Integer
    
    Private _prixVente As Decimal
    
    Private _PVSolde As System.Nullable(Of Decimal)
    
    ''' <summary>
    ''' Holds the Article once it is loaded or assigned; the Article setter keeps it and _idArt in
    ''' step.
    ''' </summary>
    Private _Article As EntityRef(Of Article)
    
    Public Sub New()
        MyBase.New
        ' The default EntityRef has neither a loaded nor an assigned value, so idArt can still be
        ' set directly until an Article is attached.
        Me._Article = CType(Nothing, EntityRef(Of Article))
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idMag", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idMag() As Integer
        Get
            Return Me._idMag
        End Get
        Set
            ' Setting a property to the value it already holds raises neither event, so nothing is
            ' reported as changed.
            If ((Me._idMag = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._idMag = value
                Me.SendPropertyChanged("idMag")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_idArt", DbType:="BigInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property idArt() As Long
        Get
            Return Me._idArt
        End Get
        Set
            If ((Me._idArt = value)  _
                        = false) Then
                ' The key follows the Article once one is attached.
                If Me._Article.HasLoadedOrAssignedValue Then
                    ' Once an Article is loaded or assigned, the key can change only through the
                    ' Article property; for example, after Article is set to the Article with id
                    ' 5, setting idArt to 7 throws.
                    Throw New System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
                End If
                Me.SendPropertyChanging
                Me._idArt = value
                Me.SendPropertyChanged("idArt")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_quantite", DbType:="Int NOT NULL")>  _
    Public Property quantite() As Integer
        Get
            Return Me._quantite
        End Get
        Set
            If ((Me._quantite = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._quantite = value
                Me.SendPropertyChanged("quantite")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_prixVente", DbType:="Decimal(19,2) NOT NULL")>  _
    Public Property prixVente() As Decimal
        Get
            Return Me._prixVente
        End Get
        Set
            If ((Me._prixVente = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._prixVente = value
                Me.SendPropertyChanged("prixVente")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PVSolde", DbType:="Decimal(19,2)")>  _
    Public Property PVSolde() As System.Nullable(Of Decimal)
        Get
            Return Me._PVSolde
        End Get
        Set
            ' Nullable Equals treats Nothing and a value as different and two Nothings as equal,
            ' so going from 8.25 to Nothing counts as a change while Nothing to Nothing does not.
            If (Me._PVSolde.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._PVSolde = value
                Me.SendPropertyChanged("PVSolde")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The other side of Article.StockMags: StockMag.idArt refers to Article.id.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Article_StockMag", Storage:="_Article", ThisKey:="idArt", OtherKey:="id", IsForeignKey:=true)>  _
    Public Property Article() As Article
        Get
            Return Me._Article.Entity
        End Get
        Set
            Dim previousValue As Article = Me._Article.Entity
            ' The block also runs when the new value equals the old one if nothing was loaded or
            ' assigned yet, so a first assignment of Nothing still marks the reference as assigned
            ' and sets idArt to 0.
            If ((Object.Equals(previousValue, value) = false)  _
                        OrElse (Me._Article.HasLoadedOrAssignedValue = false)) Then
                Me.SendPropertyChanging
                If ((previousValue Is Nothing)  _
                            = false) Then
                    ' The row leaves the previous Article's StockMags before it joins the new one,
                    ' so it is listed only under the Article it now refers to.
                    Me._Article.Entity = Nothing
                    previousValue.StockMags.Remove(Me)
                End If
                Me._Article.Entity = value
                If ((value Is Nothing)  _
                            = false) Then
                    value.StockMags.Add(Me)
                    ' _idArt is written directly because the idArt setter would now throw.
                    ' Attaching the Article with id 7 makes idArt 7 with no idArt event, and
                    ' detaching it gives Nothing as Long, which is 0.
                    Me._idArt = value.id
                Else
                    Me._idArt = CType(Nothing, Long)
                End If
                Me.SendPropertyChanged("Article")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the backing field that Visual Basic creates for the event; it
        ' is Nothing while no handler is attached, and then no event is raised.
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
End Class
