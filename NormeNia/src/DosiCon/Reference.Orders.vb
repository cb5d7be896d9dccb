' Defines the data classes that a SOAP web service client exchanges through XmlSerializer:
' dosimeter assignments, dosimeter and company identifiers, dosimeter order lines and order lists,
' ordered and shipped articles, nuclides, citizenships and dosimeter state and loss responses.
' Each class keeps its values in private fields, and the public properties decide the XML shape,
' with every element unqualified inside the service's schema namespace. Value-typed members that
' may be absent are paired with an XmlIgnore'd Specified flag, which XmlSerializer checks before
' writing the element and sets when reading it. Identifier and input classes derive from the
' MustInherit abstractInputDTO, whose XmlInclude list lets a derived instance be written where the
' base type is declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DosiCon
    
    ''' <summary>
    ''' Carries one dosimeter-to-employee assignment for a wearing period as an input object, since
    ''' it derives from abstractInputDTO. Values are only stored and returned, never checked, so the
    ''' caller sets a consistent period and flags before sending.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class assignmentDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Written as a nested element of the dosimeterIdentifier type; when left Nothing,
        ''' XmlSerializer leaves the element out because the attribute is not marked nullable.
        ''' </summary>
        Private dosimeterIdField As dosimeterIdentifier
        
        ''' <summary>
        ''' Same nesting and omission rule as dosimeterId, using the employeeIdentifier type.
        ''' </summary>
        Private assignedEmployeeIdField As employeeIdentifier
        
        ''' <summary>
        ''' Has no Specified flag, so it is always written; an unset value goes out as
        ''' Date.MinValue, serialized as 0001-01-01 under the xs:date mapping below.
        ''' </summary>
        Private wearingStartDateField As Date
        
        ''' <summary>
        ''' Always written like the start date; nothing here checks that it falls on or after
        ''' wearingStartDate.
        ''' </summary>
        Private wearingEndDateField As Date
        
        ''' <summary>
        ''' Boolean without a Specified flag, so it is always sent and an unset value goes out as
        ''' false; the receiver cannot tell "not set" from false.
        ''' </summary>
        Private nonLegalField As Boolean
        
        ''' <summary>
        ''' Always written with false as the default, like nonLegal.
        ''' </summary>
        Private unwornField As Boolean
        
        ''' <summary>
        ''' Has no companion Specified flag, so the element is written whenever the serializer has a
        ''' value to write.
        ''' </summary>
        Private dosimeterFunctionField As dosimeterFunction
        
        ''' <summary>
        ''' Optional element: it is only written while radiationCodeNFieldSpecified is True,
        ''' whatever value this field holds.
        ''' </summary>
        Private radiationCodeNField As radiationCodeN
        
        ''' <summary>
        ''' Backing store for radiationCodeNSpecified; starts False, so radiationCodeN is omitted
        ''' until a caller sets the flag.
        ''' </summary>
        Private radiationCodeNFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike nonLegal and unworn, this Boolean can be absent from the XML, because
        ''' gammaDoseLegalSpecified controls whether it is written.
        ''' </summary>
        Private gammaDoseLegalField As Boolean
        
        ''' <summary>
        ''' Starts False, so gammaDoseLegal stays out of the XML even when set to True, unless this
        ''' flag is also set.
        ''' </summary>
        Private gammaDoseLegalFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterId() As dosimeterIdentifier
            Get
                Return Me.dosimeterIdField
            End Get
            Set
                Me.dosimeterIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property assignedEmployeeId() As employeeIdentifier
            Get
                Return Me.assignedEmployeeIdField
            End Get
            Set
                Me.assignedEmployeeIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingStartDate() As Date
            Get
                ' Returns the stored Date with any time part intact; only serialization through
                ' DataType "date" drops the time of day.
                Return Me.wearingStartDateField
            End Get
            Set
                ' Stores the value as given; a time component survives in memory but is cut to the
                ' calendar date when written, e.g. 2:30 PM on a day goes out as just that day.
                Me.wearingStartDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingEndDate() As Date
            Get
                Return Me.wearingEndDateField
            End Get
            Set
                ' No ordering check against wearingStartDate happens here or in any setter of this
                ' class.
                Me.wearingEndDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nonLegal() As Boolean
            Get
                Return Me.nonLegalField
            End Get
            Set
                Me.nonLegalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property unworn() As Boolean
            Get
                Return Me.unwornField
            End Get
            Set
                ' Plain assignment; unworn and nonLegal are independent flags and the class does
                ' not stop both being True.
                Me.unwornField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterFunction() As dosimeterFunction
            Get
                Return Me.dosimeterFunctionField
            End Get
            Set
                Me.dosimeterFunctionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationCodeN() As radiationCodeN
            Get
                Return Me.radiationCodeNField
            End Get
            Set
                ' Setting the value does not set radiationCodeNSpecified; a caller must set both,
                ' or the value is silently not sent.
                Me.radiationCodeNField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property radiationCodeNSpecified() As Boolean
            Get
                ' After deserialization this is True only when the radiationCodeN element was
                ' present in the XML, letting readers tell an absent element from a default value.
                Return Me.radiationCodeNFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML; it only steers whether radiationCodeN
                ' is written or marks that it was read.
                Me.radiationCodeNFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property gammaDoseLegal() As Boolean
            Get
                Return Me.gammaDoseLegalField
            End Get
            Set
                ' Same pairing as radiationCodeN: the value reaches the XML only if
                ' gammaDoseLegalSpecified is also set to True.
                Me.gammaDoseLegalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property gammaDoseLegalSpecified() As Boolean
            Get
                Return Me.gammaDoseLegalFieldSpecified
            End Get
            Set
                ' Must be True for gammaDoseLegal to be serialized; XmlSerializer sets it when
                ' reading an incoming gammaDoseLegal element.
                Me.gammaDoseLegalFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterIdentifier
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Numeric key, always written; an unset key goes out as 0 because Long has no absent state
        ''' and there is no Specified flag.
        ''' </summary>
        Private dosimeterKeyField As Long
        
        ''' <summary>
        ''' Alternative string number for the same dosimeter; written only when not Nothing, so an
        ''' identifier can carry the key, the number, or both.
        ''' </summary>
        Private awstDosimeterNumberField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterKey() As Long
            Get
                Return Me.dosimeterKeyField
            End Get
            Set
                ' No check ties the key to awstDosimeterNumber; both are stored independently.
                Me.dosimeterKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property awstDosimeterNumber() As String
            Get
                Return Me.awstDosimeterNumberField
            End Get
            Set
                ' Accepts Nothing, which omits the element on serialization, while an empty string
                ' would still be written as an empty element.
                Me.awstDosimeterNumberField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(dosimeterOrderUpdateDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(dosimeterTypeIdentifier)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(orderedArticleUpdateDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(articleIdentifier)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyUpdateDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(assignmentDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeePersonCreateDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeCreateDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeContextDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeePersonDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(contactPersonDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyAddressDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeIdentifier)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(dosimeterIdentifier)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyIdentifier))>  _
    Public MustInherit Class abstractInputDTO
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class markAsLostResponseMessage
        
        ''' <summary>
        ''' Response object pairing the dosimeter that was addressed with the outcome; it has no
        ''' base class, so it is not among the abstractInputDTO types.
        ''' </summary>
        Private dosimeterIdField As dosimeterIdentifier
        
        ''' <summary>
        ''' Outcome of the call, read back by the caller; its meaning depends on the resultCode
        ''' type.
        ''' </summary>
        Private resultCodeField As resultCode
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterId() As dosimeterIdentifier
            Get
                ' Returns the identifier object itself, not a copy, so changes through it alter
                ' this response.
                Return Me.dosimeterIdField
            End Get
            Set
                Me.dosimeterIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultCode() As resultCode
            Get
                Return Me.resultCodeField
            End Get
            Set
                Me.resultCodeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class nuclideDTO
        
        ''' <summary>
        ''' Nuclide lookup entry: code and name strings plus a usable flag, all read straight from
        ''' the XML.
        ''' </summary>
        Private codeField As String
        
        Private nameField As String
        
        ''' <summary>
        ''' Always written as a Boolean; when a nuclide arrives without the element, it reads as
        ''' false.
        ''' </summary>
        Private usableField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property usable() As Boolean
            Get
                ' Plain Boolean getter; callers filtering nuclides by availability read this
                ' value.
                Return Me.usableField
            End Get
            Set
                Me.usableField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterStateResponseMessage
        
        ''' <summary>
        ''' Dosimeter whose state is reported; like the other identifier properties it is omitted
        ''' when Nothing.
        ''' </summary>
        Private dosimeterIdField As dosimeterIdentifier
        
        ''' <summary>
        ''' Reported state, written without a Specified flag, so it is always emitted when the
        ''' serializer has a value.
        ''' </summary>
        Private stateField As dosimeterState
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterId() As dosimeterIdentifier
            Get
                Return Me.dosimeterIdField
            End Get
            Set
                Me.dosimeterIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property state() As dosimeterState
            Get
                ' Returns the stored state exactly as deserialized; no mapping happens here.
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterOrderDTO
        
        ''' <summary>
        ''' Type of dosimeter this order line refers to, sent as an abstractInputDTO-derived
        ''' identifier carrying a single key.
        ''' </summary>
        Private dosimeterTypeIdentifierField As dosimeterTypeIdentifier
        
        ''' <summary>
        ''' Display name sent alongside the identifier; nothing keeps it in step with
        ''' dosimeterTypeIdentifier.
        ''' </summary>
        Private dosimeterTypeNameField As String
        
        ''' <summary>
        ''' Optional element controlled by wearingPeriodTypeFieldSpecified; the field keeps its
        ''' value even when the flag hides it.
        ''' </summary>
        Private wearingPeriodTypeField As wearingPeriodType
        
        ''' <summary>
        ''' False by default, so wearingPeriodType is left out unless a caller opts in.
        ''' </summary>
        Private wearingPeriodTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Optional xs:date element; unlike assignmentDTO's wearing dates, this one can be absent
        ''' through wearingStartDateFieldSpecified.
        ''' </summary>
        Private wearingStartDateField As Date
        
        ''' <summary>
        ''' Starts False, so a start date is only sent after both the date and this flag are set.
        ''' </summary>
        Private wearingStartDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Optional xs:date, controlled by its own flag and independent of whether the start date
        ''' is present.
        ''' </summary>
        Private wearingEndDateField As Date
        
        ''' <summary>
        ''' Backing store for wearingEndDateSpecified; True after reading an XML that contained
        ''' wearingEndDate.
        ''' </summary>
        Private wearingEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Always written as an Integer, defaulting to 0.
        ''' </summary>
        Private orderedField As Integer
        
        ''' <summary>
        ''' Always written, defaulting to 0; nothing ties it to ordered, so with 10 ordered and 4
        ''' shipped the open amount of 6 is left for the caller to work out.
        ''' </summary>
        Private shippedField As Integer
        
        ''' <summary>
        ''' Optional date up to which the line may be changed, sent only while
        ''' editableUntilFieldSpecified is True.
        ''' </summary>
        Private editableUntilField As Date
        
        ''' <summary>
        ''' Starts False; when False on a received order, editableUntil holds Date.MinValue and
        ''' should not be read as a real date.
        ''' </summary>
        Private editableUntilFieldSpecified As Boolean
        
        ''' <summary>
        ''' Always written; stored independently of editableUntil, so the two are never reconciled
        ''' here.
        ''' </summary>
        Private canEditField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterTypeIdentifier() As dosimeterTypeIdentifier
            Get
                Return Me.dosimeterTypeIdentifierField
            End Get
            Set
                Me.dosimeterTypeIdentifierField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterTypeName() As String
            Get
                Return Me.dosimeterTypeNameField
            End Get
            Set
                Me.dosimeterTypeNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property wearingPeriodType() As wearingPeriodType
            Get
                Return Me.wearingPeriodTypeField
            End Get
            Set
                Me.wearingPeriodTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingPeriodTypeSpecified() As Boolean
            Get
                ' True after reading only when wearingPeriodType was present; check it before
                ' trusting wearingPeriodType.
                Return Me.wearingPeriodTypeFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML itself; it only gates the
                ' wearingPeriodType element.
                Me.wearingPeriodTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingStartDate() As Date
            Get
                Return Me.wearingStartDateField
            End Get
            Set
                Me.wearingStartDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingStartDateSpecified() As Boolean
            Get
                ' Check this before using wearingStartDate on a received order, since an absent
                ' element leaves the date at its default.
                Return Me.wearingStartDateFieldSpecified
            End Get
            Set
                Me.wearingStartDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingEndDate() As Date
            Get
                Return Me.wearingEndDateField
            End Get
            Set
                Me.wearingEndDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingEndDateSpecified() As Boolean
            Get
                ' Same role for wearingEndDate: True only when the element was written or read.
                Return Me.wearingEndDateFieldSpecified
            End Get
            Set
                Me.wearingEndDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ordered() As Integer
            Get
                Return Me.orderedField
            End Get
            Set
                Me.orderedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property shipped() As Integer
            Get
                Return Me.shippedField
            End Get
            Set
                Me.shippedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property editableUntil() As Date
            Get
                ' Only the calendar date is kept in XML, because of the "date" DataType on this
                ' property.
                Return Me.editableUntilField
            End Get
            Set
                Me.editableUntilField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property editableUntilSpecified() As Boolean
            Get
                ' Gates editableUntil both ways: controls whether it is written and records
                ' whether it was read.
                Return Me.editableUntilFieldSpecified
            End Get
            Set
                Me.editableUntilFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property canEdit() As Boolean
            Get
                Return Me.canEditField
            End Get
            Set
                Me.canEditField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterTypeIdentifier
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Sole content of the identifier: a Long key that is always written, and 0 when unset.
        ''' </summary>
        Private keyField As Long
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property key() As Long
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterOrderList
        
        ''' <summary>
        ''' Company the listed orders belong to; omitted when Nothing.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        ''' <summary>
        ''' Array of order lines; the property below writes it as repeated sibling dataList elements
        ''' with no wrapper element.
        ''' </summary>
        Private dataListField() As dosimeterOrderDTO
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyId() As companyIdentifier
            Get
                Return Me.companyIdField
            End Get
            Set
                Me.companyIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As dosimeterOrderDTO()
            Get
                ' Returns the stored array itself, so changing its elements changes this list;
                ' with IsNullable true, a Nothing entry is written as an xsi:nil dataList element
                ' rather than skipped, e.g. three entries with a Nothing in the middle give three
                ' elements.
                Return Me.dataListField
            End Get
            Set
                ' Stores the caller's array reference as is; later changes the caller makes to
                ' that array show up here too.
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyIdentifier
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Numeric company key, always written and 0 when unset, since there is no Specified flag.
        ''' </summary>
        Private companyKeyField As Long
        
        ''' <summary>
        ''' String number for the company, written only when not Nothing; the class does not require
        ''' either identifier form.
        ''' </summary>
        Private awstCompanyNumberField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyKey() As Long
            Get
                Return Me.companyKeyField
            End Get
            Set
                ' No check links companyKey and awstCompanyNumber; both are set independently.
                Me.companyKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property awstCompanyNumber() As String
            Get
                Return Me.awstCompanyNumberField
            End Get
            Set
                Me.awstCompanyNumberField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class orderedArticleDTO
        
        ''' <summary>
        ''' Identifier of the ordered article, nested as an articleIdentifier element and omitted
        ''' when Nothing.
        ''' </summary>
        Private articleIdentifierField As articleIdentifier
        
        Private articleNameField As String
        
        ''' <summary>
        ''' Article number kept as a string, so leading zeros and non-digits pass through unchanged.
        ''' </summary>
        Private articleNumberField As String
        
        ''' <summary>
        ''' Always written; defaults to 0 when unset.
        ''' </summary>
        Private quantityField As Integer
        
        ''' <summary>
        ''' Unlike the dates elsewhere here, this property has no "date" DataType, so it serializes
        ''' as a full xs:dateTime with its time of day.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Always written; false by default, so a receiver cannot tell an omitted value from false.
        ''' </summary>
        Private canEditField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleIdentifier() As articleIdentifier
            Get
                Return Me.articleIdentifierField
            End Get
            Set
                Me.articleIdentifierField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleName() As String
            Get
                Return Me.articleNameField
            End Get
            Set
                Me.articleNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleNumber() As String
            Get
                Return Me.articleNumberField
            End Get
            Set
                Me.articleNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property quantity() As Integer
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property lastModifiedDate() As Date
            Get
                ' Returns the full timestamp; with no Specified flag, an unset value is sent as
                ' Date.MinValue.
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property canEdit() As Boolean
            Get
                Return Me.canEditField
            End Get
            Set
                Me.canEditField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class articleIdentifier
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Single Long key for an article, always written and 0 when unset, matching
        ''' dosimeterTypeIdentifier's shape.
        ''' </summary>
        Private keyField As Long
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property key() As Long
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class orderedArticleList
        
        ''' <summary>
        ''' Company owning the listed articles; omitted when Nothing.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        ''' <summary>
        ''' Written as repeated dataList elements with no wrapper, like dosimeterOrderList.
        ''' </summary>
        Private dataListField() As orderedArticleDTO
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyId() As companyIdentifier
            Get
                Return Me.companyIdField
            End Get
            Set
                Me.companyIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As orderedArticleDTO()
            Get
                ' Returns the stored array itself; Nothing entries are written as xsi:nil elements
                ' because of IsNullable true.
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class citizenshipDTO
        
        ''' <summary>
        ''' Citizenship code string; read and written as given, with no validation.
        ''' </summary>
        Private codeField As String
        
        ''' <summary>
        ''' Country name sent alongside the code; the two are not reconciled here.
        ''' </summary>
        Private countryNameField As String
        
        ''' <summary>
        ''' Citizenship label, a third string independent of code and countryName.
        ''' </summary>
        Private citizenshipField As String
        
        ''' <summary>
        ''' Always written; false by default, so a received entry without the element reads as
        ''' false.
        ''' </summary>
        Private usableField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property countryName() As String
            Get
                Return Me.countryNameField
            End Get
            Set
                Me.countryNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property citizenship() As String
            Get
                Return Me.citizenshipField
            End Get
            Set
                Me.citizenshipField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property usable() As Boolean
            Get
                Return Me.usableField
            End Get
            Set
                Me.usableField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class shippedOrderArticleDTO
        
        ''' <summary>
        ''' Shipped article line: name, number and quantity only, without the identifier, edit flag
        ''' or timestamp that orderedArticleDTO carries.
        ''' </summary>
        Private articleNameField As String
        
        Private articleNumberField As String
        
        ''' <summary>
        ''' Always written; defaults to 0.
        ''' </summary>
        Private quantityField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleName() As String
            Get
                Return Me.articleNameField
            End Get
            Set
                Me.articleNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleNumber() As String
            Get
                Return Me.articleNumberField
            End Get
            Set
                Me.articleNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property quantity() As Integer
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class shippedOrderDTO
        
        ''' <summary>
        ''' Numeric order identifier, always written; 0 when unset since there is no Specified flag.
        ''' </summary>
        Private orderIdentifierField As Long
        
        ''' <summary>
        ''' Delivery note reference; omitted when Nothing.
        ''' </summary>
        Private deliveryNoteNumberField As String
        
        ''' <summary>
        ''' Optional xs:date element, sent only while shippingDateFieldSpecified is True; any time
        ''' of day is dropped when written.
        ''' </summary>
        Private shippingDateField As Date
        
        ''' <summary>
        ''' Starts False; on a received order, False means shippingDate holds Date.MinValue rather
        ''' than a real shipping day.
        ''' </summary>
        Private shippingDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Articles in the shipment, written as repeated orderArticleList elements with no wrapper.
        ''' </summary>
        Private orderArticleListField() As shippedOrderArticleDTO
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property orderIdentifier() As Long
            Get
                Return Me.orderIdentifierField
            End Get
            Set
                Me.orderIdentifierField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property deliveryNoteNumber() As String
            Get
                Return Me.deliveryNoteNumberField
            End Get
            Set
                Me.deliveryNoteNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property shippingDate() As Date
            Get
                Return Me.shippingDateField
            End Get
            Set
                Me.shippingDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingDateSpecified() As Boolean
            Get
                Return Me.shippingDateFieldSpecified
            End Get
            Set
                Me.shippingDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("orderArticleList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property orderArticleList() As shippedOrderArticleDTO()
            Get
                ' Returns the stored array itself; unlike the dataList properties, this one is not
                ' nullable, so Nothing entries are skipped when writing rather than sent as
                ' xsi:nil.
                Return Me.orderArticleListField
            End Get
            Set
                ' Stores the array reference as given, with no copy or validation of its entries.
                Me.orderArticleListField = value
            End Set
        End Property
    End Class
    
End Namespace
