Option Strict On
Option Explicit On


Namespace ServiceReference1
    
    ''' <summary>
    ''' Read and written by XmlSerializer in the service namespace. Namespace and element names must
    ''' match the service contract, or the values are left at their defaults.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SensorReadingDetailLine1
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each public property below writes its field and then raises PropertyChanged with its own
        ''' name. Elements are written in Order 0..7, and reading expects the same sequence, so a
        ''' new member needs the next Order number.
        ''' </summary>
        Private lngSensorReadingDetailLineIDField As Integer
        
        Private lngSensorReadingDetailIDField As Integer
        
        Private xReadingField As Double
        
        Private yReadingField As Double
        
        Private vectorField As Double
        
        Private directionField As String
        
        Private zReadingField As Double
        
        Private timeOfReadingField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property lngSensorReadingDetailLineID() As Integer
            Get
                Return Me.lngSensorReadingDetailLineIDField
            End Get
            Set
                Me.lngSensorReadingDetailLineIDField = value
                ' The string must equal the property name exactly, since listeners match by name.
                ' The event is raised on every set, even when the value does not change.
                Me.RaisePropertyChanged("lngSensorReadingDetailLineID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property lngSensorReadingDetailID() As Integer
            Get
                Return Me.lngSensorReadingDetailIDField
            End Get
            Set
                Me.lngSensorReadingDetailIDField = value
                Me.RaisePropertyChanged("lngSensorReadingDetailID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property XReading() As Double
            Get
                Return Me.xReadingField
            End Get
            Set
                Me.xReadingField = value
                Me.RaisePropertyChanged("XReading")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property YReading() As Double
            Get
                Return Me.yReadingField
            End Get
            Set
                Me.yReadingField = value
                Me.RaisePropertyChanged("YReading")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Vector() As Double
            Get
                Return Me.vectorField
            End Get
            Set
                Me.vectorField = value
                Me.RaisePropertyChanged("Vector")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Direction() As String
            Get
                Return Me.directionField
            End Get
            Set
                Me.directionField = value
                Me.RaisePropertyChanged("Direction")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property ZReading() As Double
            Get
                Return Me.zReadingField
            End Get
            Set
                Me.zReadingField = value
                Me.RaisePropertyChanged("ZReading")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property TimeOfReading() As Date
            Get
                Return Me.timeOfReadingField
            End Get
            Set
                Me.timeOfReadingField = value
                Me.RaisePropertyChanged("TimeOfReading")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with the hidden field PropertyChangedEvent, which
        ''' RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying to a local means a handler removed on another thread between the test and
            ' the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers, nothing is raised.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SensorReadingDetailShock1
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Follows the same pattern as SensorReadingDetailLine1, with two elements at Order 0 and
        ''' 1.
        ''' </summary>
        Private lngSensorReadingDetailIDField As Integer
        
        Private tiltDateField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property lngSensorReadingDetailID() As Integer
            Get
                Return Me.lngSensorReadingDetailIDField
            End Get
            Set
                Me.lngSensorReadingDetailIDField = value
                Me.RaisePropertyChanged("lngSensorReadingDetailID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TiltDate() As Date
            Get
                Return Me.tiltDateField
            End Get
            Set
                Me.tiltDateField = value
                Me.RaisePropertyChanged("TiltDate")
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
    
    ''' <summary>
    ''' Message contract for the CreateReport reply. IsWrapped puts the body inside a
    ''' CreateReportResponse element in the service namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="CreateReportResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class CreateReportResponse
        
        ''' <summary>
        ''' The bytes travel as base64 text in the XML, about a third larger than the raw data.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public CreateReportResult() As Byte
        
        ''' <summary>
        ''' The parameterless constructor lets deserialization create the object before filling the
        ''' field.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal CreateReportResult() As Byte)
            MyBase.New
            ' Stores the caller's array reference, so later changes to that array show here.
            Me.CreateReportResult = CreateReportResult
        End Sub
    End Class
End Namespace
