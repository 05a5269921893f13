' Holds the control data for a purchase order keyed by a UUID: order and request numbers, supplier
' RFC, status, contract, payables policy folio and how the order was accounted. Column names are
' exposed twice, as constants in Fields and as overridable read-only properties in FieldNames.
' Nested enums give the allowed values for accounting type, invoice status and order type.
Imports System.Xml.Serialization
Namespace EntityObjects.OC
Public Class CLS_gControlOrdenCompra_Info
    Private _Id As Integer
    Private _UUID As String
    Private _NoDeOrden As String
    Private _NoDePedido As String
    Private _RfcProveedor As String
    Private _Estatus As String
    Private _Contrato As String
    Private _CxpFolioPoliza As Integer
    ''' <summary>
    ''' Enum fields default to 0, which is neither Automatica nor Manual, until TipoContabilizado is
    ''' set.
    ''' </summary>
    Private _TipoContabilizado As TipoContabilizacion

    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Public Property UUID() As String
        Get
            Return _UUID
        End Get
        Set(ByVal value As String)
            _UUID = value
        End Set
    End Property
    Public Property NoDeOrden() As String
        Get
            Return _NoDeOrden
        End Get
        Set(ByVal value As String)
            _NoDeOrden = value
        End Set
    End Property
    Public Property NoDePedido() As String
        Get
            Return _NoDePedido
        End Get
        Set(ByVal value As String)
            _NoDePedido = value
        End Set
    End Property
    ''' <summary>
    ''' The property is spelled RFCProveedor, while Fields maps it to the column RfcProveedor.
    ''' </summary>
    Public Property RFCProveedor() As String
        Get
            Return _RfcProveedor
        End Get
        Set(ByVal value As String)
            _RfcProveedor = value
        End Set
    End Property
    ''' <summary>
    ''' Status is stored as text in _Estatus but read and written as an Integer. Setting 3 stores
    ''' "3", and reading converts it back with CInt, so the value round-trips unchanged.
    ''' </summary>
    Public Property Estatus() As Integer
        Get
            Return CInt(_Estatus)
        End Get
        Set(ByVal value As Integer)
            _Estatus = CStr(value)
        End Set
    End Property
    Public Property Contrato() As String
        Get
            Return _Contrato
        End Get
        Set(ByVal value As String)
            _Contrato = value
        End Set
    End Property
    Public Property CxpFolioPoliza() As Integer
        Get
            Return _CxpFolioPoliza
        End Get
        Set(ByVal value As Integer)
            _CxpFolioPoliza = value
        End Set
    End Property
    Public Property TipoContabilizado() As TipoContabilizacion
        Get
            Return _TipoContabilizado
        End Get
        Set(ByVal value As TipoContabilizacion)
            _TipoContabilizado = value
        End Set
    End Property


    Public Enum TipoContabilizacion
        Automatica = 1
        Manual = 2
    End Enum
    ''' <summary>
    ''' These constants can be used without an instance, for example in attribute arguments or
    ''' Select Case; Id maps to column Num_Doc.
    ''' </summary>
    Public Class Fields
        Public Const Id As String = "Num_Doc"
        Public Const UUID As String = "UUID"
        Public Const NoDeOrden As String = "NoDeOrden"
        Public Const NoDePedido As String = "NoDePedido"
        Public Const RfcProveedor As String = "RfcProveedor"
        Public Const Estatus As String = "Estatus"
        Public Const Contrato As String = "Contrato"
        Public Const CxpFolioPoliza As String = "CxpFolioPoliza"
        Public Const TipoContabilizado As String = "TipoContabilizado"
    End Class

    ''' <summary>
    ''' Instance-based copy of the column names that a derived class can override to point at other
    ''' columns. It covers the same names as Fields except RfcProveedor, for which it has no
    ''' property.
    ''' </summary>
    Public Class FieldNames
        Public Overridable ReadOnly Property Id As String
            Get
                Return "Num_Doc"
            End Get
        End Property
        Public Overridable ReadOnly Property UUID As String
            Get
                Return "UUID"
            End Get
        End Property

        Public Overridable ReadOnly Property NoDeOrden As String
            Get
                Return "NoDeOrden"
            End Get
        End Property

        Public Overridable ReadOnly Property NoDePedido As String
            Get
                Return "NoDePedido"
            End Get
        End Property

        Public Overridable ReadOnly Property Estatus As String
            Get
                Return "Estatus"
            End Get
        End Property

        Public Overridable ReadOnly Property Contrato As String
            Get
                Return "Contrato"
            End Get
        End Property

        Public Overridable ReadOnly Property CxpFolioPoliza As String
            Get
                Return "CxpFolioPoliza"
            End Get
        End Property

        Public Overridable ReadOnly Property TipoContabilizado As String
            Get
                Return "TipoContabilizado"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Invoice status codes are numbered from 1, so 0 names no state.
    ''' </summary>
    Public Enum EstatusFactura
        En_Proceso_Autorizacion = 1
        En_Captura = 2
        Registrada = 3
    End Enum


    ''' <summary>
    ''' N is 0, so a TipoOrdenCompra variable that is never assigned holds N.
    ''' </summary>
    Public Enum TipoOrdenCompra
        N = 0
        E = 1
        A = 2
    End Enum
End Class
End Namespace
