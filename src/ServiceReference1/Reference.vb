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
        
        ''' <summary>
        ''' XReading, YReading and ZReading are written at Orders 2, 3 and 6, so on the wire
        ''' ZReading comes after Vector and Direction, not next to the other two axes.
        ''' </summary>
        Private xReadingField As Double
        
        Private yReadingField As Double
        
        ''' <summary>
        ''' Vector is stored as given. Nothing in this class computes it from the three readings, so
        ''' it can disagree with them if the sender's values do.
        ''' </summary>
        Private vectorField As Double
        
        ''' <summary>
        ''' Direction is the only reference-type field in this class. It starts as Nothing and stays
        ''' Nothing if the element is absent from the XML, so test it before using it.
        ''' </summary>
        Private directionField As String
        
        Private zReadingField As Double
        
        ''' <summary>
        ''' An unset TimeOfReading stays at Date's default value, which is Date.MinValue. The Kind
        ''' of the Date decides how XmlSerializer writes its time-zone part, so the same clock time
        ''' set as Local or as Utc is sent differently.
        ''' </summary>
        Private timeOfReadingField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property lngSensorReadingDetailLineID() As Integer
            Get
                Return Me.lngSensorReadingDetailLineIDField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads the
                ' property back sees the new value.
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
                ' XmlSerializer calls these setters while reading, so every element read raises
                ' PropertyChanged on the new object, normally before anyone has subscribed.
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
                ' Setting Vector changes no other field and raises no event for the three
                ' readings. Each setter notifies only its own name.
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
                ' No check is made here, so Nothing or any text is accepted and stored.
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
                ' ZReading sits at Order 6 even though it is the third axis. Moving it would
                ' change the element order the other side expects.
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
                ' Assignment and notification follow the same order as every other setter, field
                ' first and then event.
                Me.timeOfReadingField = value
                Me.RaisePropertyChanged("TimeOfReading")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with the hidden field PropertyChangedEvent, which
        ''' RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Handlers run synchronously on the thread that called the setter. A handler that throws
        ''' makes the setter throw after the field has already changed. The name is passed on
        ''' unchecked.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying to a local means a handler removed on another thread between the test and
            ' the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers, nothing is raised.
            If (Not (propertyChanged) Is Nothing) Then
                ' Me is the sender, and a new PropertyChangedEventArgs is made for each call.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' With no TypeName in XmlTypeAttribute, the XML type name is the class name in the service
    ''' namespace, so renaming the class changes what is sent.
    ''' </summary>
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
        
        ''' <summary>
        ''' TiltDate stays at Date.MinValue until set, and XmlSerializer writes that value rather
        ''' than leaving the element out.
        ''' </summary>
        Private tiltDateField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property lngSensorReadingDetailID() As Integer
            Get
                Return Me.lngSensorReadingDetailIDField
            End Get
            Set
                ' Like the other setters, this raises PropertyChanged even when the value is
                ' unchanged.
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
        
        ''' <summary>
        ''' The event holds references to its handlers, so a subscriber stays reachable from this
        ''' object until it unsubscribes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each of the four data classes has its own copy of this method and event. There is no
        ''' shared base class, so a change to the notification pattern must be repeated in each one.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' CreateReportRequest.Reading holds an instance of this class. It holds an array of
    ''' SensorReadingDetail1, and each of those holds an array of SensorReadingDetailLine1, so the
    ''' whole tree is sent as one nested XML body.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SensorReading1
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' An unset ID is 0, and it is written as 0, not left out.
        ''' </summary>
        Private lngSensorReadingIDField As Integer
        
        ''' <summary>
        ''' XmlArrayAttribute writes a SensorReadingDetails wrapper element with one child per item,
        ''' named by default after the item type. When read back, a missing wrapper leaves Nothing
        ''' and an empty wrapper gives a zero-length array, so code reading this should handle both.
        ''' </summary>
        Private sensorReadingDetailsField As SensorReadingDetail1()
        
        ''' <summary>
        ''' Each of the four Byte() fields is sent as base64 text. A Nothing array is left out of
        ''' the XML, and a missing element reads back as Nothing.
        ''' </summary>
        Private tiltGraphImageField As Byte()
        
        Private tiltGraphImageFixedField As Byte()
        
        Private resultantGraphImageField As Byte()
        
        Private temperatureImageField As Byte()
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property lngSensorReadingID() As Integer
            Get
                Return Me.lngSensorReadingIDField
            End Get
            Set
                Me.lngSensorReadingIDField = value
                Me.RaisePropertyChanged("lngSensorReadingID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=1)>  _
        Public Property SensorReadingDetails() As SensorReadingDetail1()
            Get
                ' The array itself is returned, so changing an item inside it raises no
                ' PropertyChanged. Only assigning a new array through the setter does.
                Return Me.sensorReadingDetailsField
            End Get
            Set
                ' Only the reference is stored. The caller and this object then share one array.
                Me.sensorReadingDetailsField = value
                Me.RaisePropertyChanged("SensorReadingDetails")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=2)>  _
        Public Property TiltGraphImage() As Byte()
            Get
                Return Me.tiltGraphImageField
            End Get
            Set
                ' The caller's array is kept, not copied, so later writes to it change what is
                ' sent.
                Me.tiltGraphImageField = value
                Me.RaisePropertyChanged("TiltGraphImage")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=3)>  _
        Public Property TiltGraphImageFixed() As Byte()
            Get
                Return Me.tiltGraphImageFixedField
            End Get
            Set
                Me.tiltGraphImageFixedField = value
                Me.RaisePropertyChanged("TiltGraphImageFixed")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=4)>  _
        Public Property ResultantGraphImage() As Byte()
            Get
                Return Me.resultantGraphImageField
            End Get
            Set
                Me.resultantGraphImageField = value
                Me.RaisePropertyChanged("ResultantGraphImage")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=5)>  _
        Public Property TemperatureImage() As Byte()
            Get
                Return Me.temperatureImageField
            End Get
            Set
                Me.temperatureImageField = value
                Me.RaisePropertyChanged("TemperatureImage")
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
    ''' Fifteen elements go out at Orders 0 to 14, ending with the nested line array. A new member
    ''' needs Order 15 to keep the sequence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SensorReadingDetail1
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private lngSensorReadingDetailIDField As Integer
        
        ''' <summary>
        ''' FileName is sent as text with no check on its content, and it stays Nothing when absent.
        ''' </summary>
        Private fileNameField As String
        
        ''' <summary>
        ''' StartTime, like the other Date fields, defaults to Date.MinValue when unset.
        ''' </summary>
        Private startTimeField As Date
        
        ''' <summary>
        ''' The three averages (XAv, YAv, ZAv) and the three raw values (XRaw, YRaw, ZRaw) are
        ''' independent fields. Nothing here derives one set from the other.
        ''' </summary>
        Private xAvField As Double
        
        Private yAvField As Double
        
        Private zAvField As Double
        
        Private xRawField As Double
        
        Private yRawField As Double
        
        Private zRawField As Double
        
        ''' <summary>
        ''' Nothing here checks it against the length of SensorReadingDetailLines or any other
        ''' array. An unset value reads as 0.
        ''' </summary>
        Private indexOfMaxVectorField As Integer
        
        ''' <summary>
        ''' NorthOffset is a plain Double with no range enforced by this class.
        ''' </summary>
        Private northOffsetField As Double
        
        Private temperatureField As Double
        
        ''' <summary>
        ''' AdjustedVector and AdjustedDirection are stored apart from any line's Vector and
        ''' Direction. No code here keeps them consistent.
        ''' </summary>
        Private adjustedVectorField As Double
        
        Private adjustedDirectionField As String
        
        ''' <summary>
        ''' Starts as Nothing. It is written with the same wrapper-and-items layout as
        ''' SensorReadingDetails in SensorReading1.
        ''' </summary>
        Private sensorReadingDetailLinesField As SensorReadingDetailLine1()
        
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
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
                Me.RaisePropertyChanged("FileName")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property StartTime() As Date
            Get
                Return Me.startTimeField
            End Get
            Set
                Me.startTimeField = value
                Me.RaisePropertyChanged("StartTime")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property XAv() As Double
            Get
                Return Me.xAvField
            End Get
            Set
                Me.xAvField = value
                Me.RaisePropertyChanged("XAv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property YAv() As Double
            Get
                Return Me.yAvField
            End Get
            Set
                Me.yAvField = value
                Me.RaisePropertyChanged("YAv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ZAv() As Double
            Get
                Return Me.zAvField
            End Get
            Set
                Me.zAvField = value
                Me.RaisePropertyChanged("ZAv")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property XRaw() As Double
            Get
                Return Me.xRawField
            End Get
            Set
                Me.xRawField = value
                Me.RaisePropertyChanged("XRaw")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property YRaw() As Double
            Get
                Return Me.yRawField
            End Get
            Set
                Me.yRawField = value
                Me.RaisePropertyChanged("YRaw")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property ZRaw() As Double
            Get
                Return Me.zRawField
            End Get
            Set
                Me.zRawField = value
                Me.RaisePropertyChanged("ZRaw")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property IndexOfMaxVector() As Integer
            Get
                Return Me.indexOfMaxVectorField
            End Get
            Set
                Me.indexOfMaxVectorField = value
                Me.RaisePropertyChanged("IndexOfMaxVector")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property NorthOffset() As Double
            Get
                Return Me.northOffsetField
            End Get
            Set
                Me.northOffsetField = value
                Me.RaisePropertyChanged("NorthOffset")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property Temperature() As Double
            Get
                Return Me.temperatureField
            End Get
            Set
                Me.temperatureField = value
                Me.RaisePropertyChanged("Temperature")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property AdjustedVector() As Double
            Get
                Return Me.adjustedVectorField
            End Get
            Set
                Me.adjustedVectorField = value
                Me.RaisePropertyChanged("AdjustedVector")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property AdjustedDirection() As String
            Get
                Return Me.adjustedDirectionField
            End Get
            Set
                Me.adjustedDirectionField = value
                Me.RaisePropertyChanged("AdjustedDirection")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=14)>  _
        Public Property SensorReadingDetailLines() As SensorReadingDetailLine1()
            Get
                ' As with SensorReadingDetails, changes to items inside the returned array raise
                ' no event on this object.
                Return Me.sensorReadingDetailLinesField
            End Get
            Set
                Me.sensorReadingDetailLinesField = value
                Me.RaisePropertyChanged("SensorReadingDetailLines")
            End Set
        End Property
        
        ''' <summary>
        ''' Only this object's own property setters raise this event. A change to a
        ''' SensorReadingDetailLine1 inside the array raises the event on that line, not here.
        ''' </summary>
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
        
        ''' <summary>
        ''' This is the form the client would use to build a reply object directly. The service's
        ''' reply is read through the parameterless constructor instead.
        ''' </summary>
        Public Sub New(ByVal CreateReportResult() As Byte)
            MyBase.New
            ' Stores the caller's array reference, so later changes to that array show here.
            Me.CreateReportResult = CreateReportResult
        End Sub
    End Class
    ''' <summary>
    ''' Message contract for the CreateReport call: the client name and the reading, inside a
    ''' CreateReport element in the service namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="CreateReport", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Public Class CreateReportRequest
        
        ''' <summary>
        ''' ClientName is the first element inside the CreateReport wrapper, and Reading follows at
        ''' Order 1. The order must match the service contract.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public ClientName As String
        
        ''' <summary>
        ''' Reading is serialized as the whole nested SensorReading1 tree, including every image
        ''' byte array, so the request size grows with the images and line arrays.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
        Public Reading As SensorReading1
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Both arguments are stored as given, with no check for Nothing.
        ''' </summary>
        Public Sub New(ByVal ClientName As String, ByVal Reading As SensorReading1)
            MyBase.New
            Me.ClientName = ClientName
            Me.Reading = Reading
        End Sub
    End Class
    
    ''' <summary>
    ''' Takes its endpoint and binding from the application config, by the contract's
    ''' ConfigurationName.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class DataServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of DataServiceSoap)
        Implements DataServiceSoap
        
        ''' <summary>
        ''' The parameterless ClientBase constructor uses the single endpoint configured for the
        ''' contract. It throws if the config has no such endpoint or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Function HelloWorld() As String Implements DataServiceSoap.HelloWorld
            ' Channel is opened on first use if it is not already open. The call blocks until the
            ' reply arrives or the binding's timeout passes.
            Return MyBase.Channel.HelloWorld
        End Function
        
        ''' <summary>
        ''' This explicit implementation passes the message-contract object through to the channel
        ''' unchanged. Callers usually reach it only through a DataServiceSoap reference.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function DataServiceSoap_CreateReport(ByVal request As CreateReportRequest) As CreateReportResponse Implements DataServiceSoap.CreateReport
            Return MyBase.Channel.CreateReport(request)
        End Function
        
        ''' <summary>
        ''' This is the convenient form. It wraps the two arguments in a request, sends it, and
        ''' unwraps the byte array from the reply.
        ''' </summary>
        Public Function CreateReport(ByVal ClientName As String, ByVal Reading As SensorReading1) As Byte()
            ' The request holds references to ClientName and Reading, not copies.
            Dim inValue As CreateReportRequest = New CreateReportRequest(ClientName, Reading)
            ' The class's own CreateReport takes two arguments, so the message-contract version is
            ' reached by calling through the interface, which dispatches to
            ' DataServiceSoap_CreateReport.
            Dim retVal As CreateReportResponse = CType(Me,DataServiceSoap).CreateReport(inValue)
            ' A SOAP fault surfaces as an exception from the call above, so this line runs only
            ' for a normal reply. A reply without the result element returns Nothing.
            Return retVal.CreateReportResult
        End Function
    End Class
End Namespace
