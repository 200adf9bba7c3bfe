Option Strict Off
Option Explicit On

<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="Detail")>  _
Public Class dcExportDataContext
    Inherits Global.System.Data.Linq.DataContext
    
    Private Shared mappingSource As Global.System.Data.Linq.Mapping.MappingSource = New Global.System.Data.Linq.Mapping.AttributeMappingSource
    
    Public Sub New()
        MyBase.New(My.MySettings.Default.DetailConnectionString, mappingSource)
    End Sub
    
    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
    End Sub
    
    Public Sub New(ByVal connection As Global.System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub
    
    Public Sub New(ByVal connection As String, ByVal mappingSource As Global.System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub
    
    Public Sub New(ByVal connection As Global.System.Data.IDbConnection, ByVal mappingSource As Global.System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub
    
    Public ReadOnly Property Articles() As Global.System.Data.Linq.Table(Of Article)
        Get
            Return Me.GetTable(Of Article)
        End Get
    End Property
    
    Public ReadOnly Property StockMags() As Global.System.Data.Linq.Table(Of StockMag)
        Get
            Return Me.GetTable(Of StockMag)
        End Get
    End Property
End Class
