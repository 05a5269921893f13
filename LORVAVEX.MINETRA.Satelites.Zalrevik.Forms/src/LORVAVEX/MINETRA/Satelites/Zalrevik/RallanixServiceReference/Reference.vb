' Defines the XML message shapes and a WCF client for one request-reply operation. A Get_CFDI
' request carries a date range and an RFC. A Get_CFDI_Response carries a message id, a message
' text and a list of Get_CFDI_ResponseItem entries, each with a date and a CFDI string.
' SI_Get_CFDIClient wraps a Get_CFDI in an SI_Get_CFDIRequest, sends it over the ClientBase
' channel and unwraps the reply. All three message classes share one XML namespace and write their
' child elements unqualified, in the fixed sequence set by each Order value. Every property setter
' stores the value and then raises PropertyChanged under that property's name, so listeners also
' see assignments that XmlSerializer makes while reading a reply.
Option Strict On
Option Explicit On

Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Forms
Imports System
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.RallanixServiceReference
    
    ''' <summary>
    ''' Request body for SI_Get_CFDI. Both dates are written as xs:date, so only the date part of
    ''' each Date value is sent and any time of day is dropped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:com:lh:selling:mx:facturas:send_cfdi")>  _
    Public Class Get_CFDI
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private fecha_IField As Date
        
        ''' <summary>
        ''' Controls whether Fecha_I is written at all. XmlSerializer emits the element only when
        ''' this flag is True, and setting Fecha_I does not set it. A caller that assigns a start
        ''' date but leaves this False sends a request without one.
        ''' </summary>
        Private fecha_IFieldSpecified As Boolean
        
        Private fecha_FField As Date
        
        ''' <summary>
        ''' Same rule as fecha_IFieldSpecified, applied to Fecha_F.
        ''' </summary>
        Private fecha_FFieldSpecified As Boolean
        
        ''' <summary>
        ''' When left as Nothing, RFC is omitted from the XML rather than sent as an empty element.
        ''' </summary>
        Private rFCField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", Order:=0)>  _
        Public Property Fecha_I() As Date
            Get
                Return Me.fecha_IField
            End Get
            Set
                Me.fecha_IField = value
                ' The string must match the property name exactly. If the property is renamed
                ' without updating it, listeners watch a name that never fires.
                Me.RaisePropertyChanged("Fecha_I")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Fecha_ISpecified() As Boolean
            Get
                Return Me.fecha_IFieldSpecified
            End Get
            Set
                Me.fecha_IFieldSpecified = value
                Me.RaisePropertyChanged("Fecha_ISpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", Order:=1)>  _
        Public Property Fecha_F() As Date
            Get
                Return Me.fecha_FField
            End Get
            Set
                Me.fecha_FField = value
                Me.RaisePropertyChanged("Fecha_F")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Fecha_FSpecified() As Boolean
            Get
                Return Me.fecha_FFieldSpecified
            End Get
            Set
                Me.fecha_FFieldSpecified = value
                Me.RaisePropertyChanged("Fecha_FSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property RFC() As String
            Get
                Return Me.rFCField
            End Get
            Set
                Me.rFCField = value
                Me.RaisePropertyChanged("RFC")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Copies the handler into a local before the Nothing check. Without the copy, a subscriber
        ''' removed on another thread between the check and the call could leave a null delegate to
        ''' invoke. PropertyChangedEvent is the backing field that VB creates for the
        ''' PropertyChanged event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:com:lh:selling:mx:facturas:send_cfdi")>  _
    Public Class Get_CFDI_Response
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The schema type is integer, but the value is kept as a String, so digits of any length
        ''' survive deserialization. Parse it before comparing numerically.
        ''' </summary>
        Private iD_MSGField As String
        
        Private mSGField As String
        
        ''' <summary>
        ''' Serialized inside a T_DOC element whose children are each named item. If the reply has
        ''' no T_DOC element, the array stays Nothing, so check it before looping.
        ''' </summary>
        Private t_DOCField() As Get_CFDI_ResponseItem
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="integer", Order:=0)>  _
        Public Property ID_MSG() As String
            Get
                Return Me.iD_MSGField
            End Get
            Set
                Me.iD_MSGField = value
                Me.RaisePropertyChanged("ID_MSG")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property MSG() As String
            Get
                Return Me.mSGField
            End Get
            Set
                Me.mSGField = value
                Me.RaisePropertyChanged("MSG")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property T_DOC() As Get_CFDI_ResponseItem()
            Get
                Return Me.t_DOCField
            End Get
            Set
                Me.t_DOCField = value
                Me.RaisePropertyChanged("T_DOC")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="urn:com:lh:selling:mx:facturas:send_cfdi")>  _
    Public Class Get_CFDI_ResponseItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' If a reply item has no Fecha element, fechaFieldSpecified stays False and this field
        ''' keeps Date.MinValue. Read FechaSpecified before trusting the date.
        ''' </summary>
        Private fechaField As Date
        
        Private fechaFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds each returned document as plain text; nothing in this class parses or checks it.
        ''' </summary>
        Private cFDIField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date", Order:=0)>  _
        Public Property Fecha() As Date
            Get
                Return Me.fechaField
            End Get
            Set
                Me.fechaField = value
                Me.RaisePropertyChanged("Fecha")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property FechaSpecified() As Boolean
            Get
                Return Me.fechaFieldSpecified
            End Get
            Set
                Me.fechaFieldSpecified = value
                Me.RaisePropertyChanged("FechaSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property CFDI() As String
            Get
                Return Me.cFDIField
            End Get
            Set
                Me.cFDIField = value
                Me.RaisePropertyChanged("CFDI")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SI_Get_CFDIClient
        Inherits System.ServiceModel.ClientBase(Of SI_Get_CFDI)
        Implements SI_Get_CFDI
        
        ''' <summary>
        ''' Takes its binding and address from the single client endpoint configured for the
        ''' SI_Get_CFDI contract. It fails if none or more than one such endpoint exists.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named client endpoint entry from the application configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration's binding but sends to remoteAddress instead of the
        ''' configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, because the binding and address are both supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Explicit implementation of the contract operation, hidden from IntelliSense by the
        ''' Advanced browsable state. It passes the wrapped request to the channel, which ClientBase
        ''' opens on first use. Communication and fault exceptions from the call reach the caller
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function RallanixServiceReference_SI_Get_CFDI_SI_Get_CFDI(ByVal request As SI_Get_CFDIRequest) As SI_Get_CFDIResponse Implements SI_Get_CFDI.SI_Get_CFDI
            Return MyBase.Channel.SI_Get_CFDI(request)
        End Function
        
        Public Function SI_Get_CFDI(ByVal MT_Get_CFDI As Get_CFDI) As Get_CFDI_Response
            ' Builds the envelope that the contract operation expects around the caller's
            ' Get_CFDI.
            Dim inValue As SI_Get_CFDIRequest = New SI_Get_CFDIRequest
            inValue.MT_Get_CFDI = MT_Get_CFDI
            ' The cast routes the call through the interface, so it lands in the explicit
            ' implementation above and goes over the channel.
            Dim retVal As SI_Get_CFDIResponse = CType(Me,SI_Get_CFDI).SI_Get_CFDI(inValue)
            Return retVal.MT_Get_CFDI_Response
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function RallanixServiceReference_SI_Get_CFDI_SI_Get_CFDIAsync(ByVal request As SI_Get_CFDIRequest) As System.Threading.Tasks.Task(Of SI_Get_CFDIResponse) Implements SI_Get_CFDI.SI_Get_CFDIAsync
            Return MyBase.Channel.SI_Get_CFDIAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike SI_Get_CFDI, this returns a task of the whole SI_Get_CFDIResponse wrapper. An
        ''' awaiting caller must read MT_Get_CFDI_Response from the result itself.
        ''' </summary>
        Public Function SI_Get_CFDIAsync(ByVal MT_Get_CFDI As Get_CFDI) As System.Threading.Tasks.Task(Of SI_Get_CFDIResponse)
            Dim inValue As SI_Get_CFDIRequest = New SI_Get_CFDIRequest
            inValue.MT_Get_CFDI = MT_Get_CFDI
            Return CType(Me,SI_Get_CFDI).SI_Get_CFDIAsync(inValue)
        End Function
    End Class
End Namespace
