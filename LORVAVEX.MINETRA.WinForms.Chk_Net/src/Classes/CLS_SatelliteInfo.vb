' Holds a satellite's name, version and URL as plain strings. Each value sits in a private field
' behind a read/write property with no validation.
Imports System
Imports System.Security.Cryptography

Namespace Classes
Public Class CLS_SatelliteInfo
#Region "Attributes"
    Private _Satellite As String
    Private _Version As String
    Private _URL As String
#End Region

#Region "Properties"
    Public Property Satellite() As String
        Get
            Return _Satellite
        End Get
        Set(ByVal value As String)
            _Satellite = value
        End Set
    End Property

    ''' <summary>
    ''' Version is kept as text, so no format check or numeric comparison happens here.
    ''' </summary>
    Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property
#End Region
End Class
End Namespace
