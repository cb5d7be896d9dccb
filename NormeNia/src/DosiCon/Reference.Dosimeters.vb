' Declares the XML data shapes exchanged with a SOAP web service covering dosimeter records, dose
' measurement results, employees and paged lists of these, all mapped by XmlSerializer into one
' XML namespace. Each class only keeps state in private fields behind plain properties, and no
' member validates or computes anything. Optional value-type members come in pairs: the value plus
' a Boolean ...Specified flag that the serializer reads to decide whether the element is written
' and sets when the element is read, so callers must set both. Abstract bases register their
' concrete subclasses through XmlInclude so that an element typed as the base can carry any
' subclass. The seven list classes inherit maxKey and moreDataAvailable from longKeyPageableDTO,
' and each adds a repeated dataList element.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Web.Services.Description
Imports System.Xml

Namespace DosiCon
    
    ''' <summary>
    ''' Abstract base for a dosimeter record. XmlSerializer cannot create it, so an element declared
    ''' as this type must carry an xsi:type naming availableDosimeterDTO or shippedDosimeterDTO,
    ''' which the two XmlInclude attributes register. A new subclass without its own XmlInclude here
    ''' makes the serializer throw because the type is not expected. Elements are written in the
    ''' order the properties are declared, with a subclass's own elements after all of these, so
    ''' reordering properties changes the sequence the service receives.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(availableDosimeterDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(shippedDosimeterDTO))>  _
    Public MustInherit Class dosimeterDTO
        Inherits Object
        
        ''' <summary>
        ''' Reference-type members such as this identifier need no Specified flag: when the field is
        ''' Nothing the serializer omits the element, and when the element is absent on input the
        ''' field stays Nothing.
        ''' </summary>
        Private dosimeterIdField As dosimeterIdentifier
        
        Private dosimeterTypeField As dosimeterType
        
        ''' <summary>
        ''' Paired with dosimeterTypeField. While this is False no dosimeterType element is written
        ''' even if the enum holds a value, and on input it becomes True only when the element was
        ''' present. For example, assigning dosimeterType alone and leaving this False sends no type
        ''' at all.
        ''' </summary>
        Private dosimeterTypeFieldSpecified As Boolean
        
        Private dosimeterSpecificationNameField As String
        
        Private wearingPeriodeTypeField As wearingPeriodType
        
        Private wearingPeriodeTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date fields default to Date.MinValue, so an unset date cannot be told from a real one by
        ''' its value; the matching Specified flag, not the value, decides whether the element
        ''' exists.
        ''' </summary>
        Private shippingDateField As Date
        
        Private shippingDateFieldSpecified As Boolean
        
        Private deliveryNoteNumberField As String
        
        Private companyIdField As companyIdentifier
        
        Private assignedEmployeeIdField As employeeIdentifier
        
        Private wearingStartDateField As Date
        
        Private wearingStartDateFieldSpecified As Boolean
        
        Private wearingEndDateField As Date
        
        Private wearingEndDateFieldSpecified As Boolean
        
        Private maximumWearingEndDateField As Date
        
        Private maximumWearingEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' nonLegal and unworn have no Specified partner, so each is always written, as false when
        ''' never assigned, and an absent element on input leaves False.
        ''' </summary>
        Private nonLegalField As Boolean
        
        Private unwornField As Boolean
        
        Private dosimeterFunctionField As dosimeterFunction
        
        Private dosimeterFunctionFieldSpecified As Boolean
        
        Private radiationCodeNField As radiationCodeN
        
        Private radiationCodeNFieldSpecified As Boolean
        
        Private gammaDoseLegalField As Boolean
        
        Private gammaDoseLegalFieldSpecified As Boolean
        
        ''' <summary>
        ''' lastModified has neither a Specified flag nor a date DataType, so it is always written
        ''' as a full xs:dateTime, including Date.MinValue when never assigned.
        ''' </summary>
        Private lastModifiedField As Date
        
        ''' <summary>
        ''' Protected because the class is abstract; only the subclass constructors reach it, and
        ''' the subclasses' implicit public parameterless constructors are what the serializer uses.
        ''' </summary>
        Protected Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Form Unqualified, used on every element in this file, writes child elements without a
        ''' namespace, while only the types themselves belong to the namespace set in
        ''' XmlTypeAttribute.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterId() As dosimeterIdentifier
            Get
                Return Me.dosimeterIdField
            End Get
            Set
                Me.dosimeterIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterType() As dosimeterType
            Get
                Return Me.dosimeterTypeField
            End Get
            Set
                Me.dosimeterTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer links it to dosimeterType
        ''' only through the name plus the Specified suffix, so renaming one without the other
        ''' breaks the link and the enum is then always written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dosimeterTypeSpecified() As Boolean
            Get
                Return Me.dosimeterTypeFieldSpecified
            End Get
            Set
                Me.dosimeterTypeFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterSpecificationName() As String
            Get
                Return Me.dosimeterSpecificationNameField
            End Get
            Set
                Me.dosimeterSpecificationNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name follows the property name wearingPeriodeType, not its type name
        ''' wearingPeriodType, so renaming the property changes the element read and written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property wearingPeriodeType() As wearingPeriodType
            Get
                Return Me.wearingPeriodeTypeField
            End Get
            Set
                Me.wearingPeriodeTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingPeriodeTypeSpecified() As Boolean
            Get
                Return Me.wearingPeriodeTypeFieldSpecified
            End Get
            Set
                Me.wearingPeriodeTypeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType date maps the value to xs:date, so only the calendar day is written and any
        ''' time of day held in the Date is dropped; a value read back has a zero time portion.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property shippingDate() As Date
            Get
                Return Me.shippingDateField
            End Get
            Set
                Me.shippingDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Must be set True together with shippingDate; leaving it False sends no shipping date
        ''' however the date was set.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingDateSpecified() As Boolean
            Get
                Return Me.shippingDateFieldSpecified
            End Get
            Set
                Me.shippingDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Strings are reference types: Nothing writes no element, while an empty string still
        ''' writes an empty deliveryNoteNumber element, so the receiver can tell the two apart.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property deliveryNoteNumber() As String
            Get
                Return Me.deliveryNoteNumberField
            End Get
            Set
                Me.deliveryNoteNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a companyIdentifier object; when Nothing, no companyId element is sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyId() As companyIdentifier
            Get
                Return Me.companyIdField
            End Get
            Set
                Me.companyIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same employeeIdentifier type that employeeIdentifierList and employeeDTO carry,
        ''' so one identifier object can be placed in any of them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property assignedEmployeeId() As employeeIdentifier
            Get
                Return Me.assignedEmployeeIdField
            End Get
            Set
                Me.assignedEmployeeIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The three wearing dates each pair with their own flag; no member here checks that the
        ''' start precedes the end or that the end stays within maximumWearingEndDate, so any such
        ''' rule is left to whoever fills the object.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingStartDate() As Date
            Get
                Return Me.wearingStartDateField
            End Get
            Set
                Me.wearingStartDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingStartDateSpecified() As Boolean
            Get
                Return Me.wearingStartDateFieldSpecified
            End Get
            Set
                Me.wearingStartDateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingEndDate() As Date
            Get
                Return Me.wearingEndDateField
            End Get
            Set
                Me.wearingEndDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as the other date flags: True only when wearingEndDate should appear in the
        ''' XML, and set by the serializer when it was read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingEndDateSpecified() As Boolean
            Get
                Return Me.wearingEndDateFieldSpecified
            End Get
            Set
                Me.wearingEndDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as xs:date like the other wearing dates, so only its day survives the round
        ''' trip.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property maximumWearingEndDate() As Date
            Get
                Return Me.maximumWearingEndDateField
            End Get
            Set
                Me.maximumWearingEndDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maximumWearingEndDateSpecified() As Boolean
            Get
                Return Me.maximumWearingEndDateFieldSpecified
            End Get
            Set
                Me.maximumWearingEndDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always written even when false, since this Boolean has no Specified flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nonLegal() As Boolean
            Get
                Return Me.nonLegalField
            End Get
            Set
                Me.nonLegalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property unworn() As Boolean
            Get
                Return Me.unwornField
            End Get
            Set
                Me.unwornField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Optional enum element; its value is sent only when dosimeterFunctionSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterFunction() As dosimeterFunction
            Get
                Return Me.dosimeterFunctionField
            End Get
            Set
                Me.dosimeterFunctionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dosimeterFunctionSpecified() As Boolean
            Get
                Return Me.dosimeterFunctionFieldSpecified
            End Get
            Set
                Me.dosimeterFunctionFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationCodeN() As radiationCodeN
            Get
                Return Me.radiationCodeNField
            End Get
            Set
                Me.radiationCodeNField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without this flag set True, radiationCodeN is never written, whatever the enum holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property radiationCodeNSpecified() As Boolean
            Get
                Return Me.radiationCodeNFieldSpecified
            End Get
            Set
                Me.radiationCodeNFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike nonLegal and unworn, this Boolean has a Specified flag, so it can be left out
        ''' entirely, which a receiver can tell apart from an explicit false.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property gammaDoseLegal() As Boolean
            Get
                Return Me.gammaDoseLegalField
            End Get
            Set
                Me.gammaDoseLegalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property gammaDoseLegalSpecified() As Boolean
            Get
                Return Me.gammaDoseLegalFieldSpecified
            End Get
            Set
                Me.gammaDoseLegalFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Declared last in the class, so its element comes after all the other dosimeter elements
        ''' and before any element a subclass adds.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property lastModified() As Date
            Get
                Return Me.lastModifiedField
            End Get
            Set
                Me.lastModifiedField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Identifies an employee by a numeric key and a string number. Neither has a Specified flag,
    ''' so both are written whenever an identifier is present, an unset employeeKey as 0 and an
    ''' unset awstEmployeeNumber as no element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeIdentifier
        Inherits abstractInputDTO
        
        Private employeeKeyField As Long
        
        Private awstEmployeeNumberField As String
        
        ''' <summary>
        ''' A Long written as xs:long; with no Specified flag, 0 cannot be told from a key that was
        ''' never set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeKey() As Long
            Get
                Return Me.employeeKeyField
            End Get
            Set
                Me.employeeKeyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the element, so an identifier can be sent with only employeeKey filled.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property awstEmployeeNumber() As String
            Get
                Return Me.awstEmployeeNumberField
            End Get
            Set
                Me.awstEmployeeNumberField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds no members; it exists as a distinct XML type so that xsi:type tells a receiver which
    ''' kind of dosimeter record an element holds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class availableDosimeterDTO
        Inherits dosimeterDTO
        
    End Class
    
    ''' <summary>
    ''' Adds an optional state to the inherited dosimeter members; its element is written after
    ''' every inherited one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class shippedDosimeterDTO
        Inherits dosimeterDTO
        
        Private stateField As dosimeterState
        
        Private stateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The enum value is written only when stateSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property state() As dosimeterState
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set True whenever state should be sent; on input, False means the state element was
        ''' absent and state holds the enum's default.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property stateSpecified() As Boolean
            Get
                Return Me.stateFieldSpecified
            End Get
            Set
                Me.stateFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A single dose reading: an optional integer value, an always-written legal flag and an
    ''' optional measurement category. measurementResultDTO holds three of these.
    ''' SerializableAttribute, here as on every class, lets formatters copy the objects field by
    ''' field, flags included, while DebuggerStepThrough makes the debugger step over these
    ''' accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class doseValueDTO
        Inherits Object
        
        Private valueField As Integer
        
        ''' <summary>
        ''' Distinguishes no reading from a reading of 0: with the flag False no value element is
        ''' written, while True with value 0 writes an explicit 0.
        ''' </summary>
        Private valueFieldSpecified As Boolean
        
        ''' <summary>
        ''' legal has no flag, so every dose element carries it, false when unset.
        ''' </summary>
        Private legalField As Boolean
        
        Private measurementCategoryField As measurementCategory
        
        Private measurementCategoryFieldSpecified As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The property is named value, so inside its own setter the keyword value refers to the
        ''' incoming argument, which is why the field is reached through Me.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property value() As Integer
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueSpecified() As Boolean
            Get
                Return Me.valueFieldSpecified
            End Get
            Set
                Me.valueFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property legal() As Boolean
            Get
                Return Me.legalField
            End Get
            Set
                Me.legalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Optional enum, written only when measurementCategorySpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property measurementCategory() As measurementCategory
            Get
                Return Me.measurementCategoryField
            End Get
            Set
                Me.measurementCategoryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property measurementCategorySpecified() As Boolean
            Get
                Return Me.measurementCategoryFieldSpecified
            End Get
            Set
                Me.measurementCategoryFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A measurement result record joining the dosimeter, the employee, the wearing period and up
    ''' to three dose readings. Several facts appear twice in different forms, such as dosimeterId
    ''' beside awstDosimeterNumber and employeeId beside awstEmployeeNumber; each property is read
    ''' and written independently, so keeping the pairs consistent falls to whoever fills the
    ''' object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class measurementResultDTO
        Inherits Object
        
        ''' <summary>
        ''' resultIdentifier is always written, as 0 if never assigned; parentResultIdentifier
        ''' further down is optional with its own flag.
        ''' </summary>
        Private resultIdentifierField As Long
        
        ''' <summary>
        ''' resultSheetNumber and parentResultSheetNumber are independent strings; no member here
        ''' ties the parent sheet number to parentResultIdentifier.
        ''' </summary>
        Private resultSheetNumberField As String
        
        Private parentResultSheetNumberField As String
        
        Private shippingDateField As Date
        
        Private shippingDateFieldSpecified As Boolean
        
        Private companyIdentifierField As companyIdentifier
        
        Private dosimeterIdField As dosimeterIdentifier
        
        Private awstDosimeterNumberField As String
        
        Private dosimeterSpecificationNameField As String
        
        Private substituteResultField As Boolean
        
        Private reportedInMonthlyReportField As Boolean
        
        Private reportedInSpecialReportField As Boolean
        
        Private employeeIdField As employeeIdentifier
        
        Private awstEmployeeNumberField As String
        
        Private lastNameField As String
        
        Private firstNameField As String
        
        ''' <summary>
        ''' The field and element are named companyDivison; the serializer matches elements by this
        ''' exact name, so changing it stops the value from being read or written under the name the
        ''' service uses.
        ''' </summary>
        Private companyDivisonField As String
        
        Private wearingStartDateField As Date
        
        Private wearingStartDateFieldSpecified As Boolean
        
        Private wearingEndDateField As Date
        
        Private wearingEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each of the three dose fields is an object that may be Nothing, in which case its
        ''' element is omitted; inside, value and measurementCategory carry their own Specified
        ''' flags.
        ''' </summary>
        Private x_gamma_doseField As doseValueDTO
        
        Private radiationQualityField As String
        
        Private neutron_doseField As doseValueDTO
        
        Private beta_doseField As doseValueDTO
        
        Private nonLegalField As Boolean
        
        Private unwornField As Boolean
        
        ''' <summary>
        ''' An array of nullable enum values. Each entry becomes its own measurementRemarkList
        ''' element with no wrapper, and because IsNullable is true a Nothing entry is written as an
        ''' element marked xsi:nil instead of being skipped, which keeps positions intact.
        ''' </summary>
        Private measurementRemarkListField() As Nullable(Of measurementRemark)
        
        Private sentBackTooLateField As Boolean
        
        Private rushMeasurementField As Boolean
        
        Private parentResultIdentifierField As Long
        
        Private parentResultIdentifierFieldSpecified As Boolean
        
        Public Sub New()
            MyBase.New
        End Sub
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultIdentifier() As Long
            Get
                Return Me.resultIdentifierField
            End Get
            Set
                Me.resultIdentifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultSheetNumber() As String
            Get
                Return Me.resultSheetNumberField
            End Get
            Set
                Me.resultSheetNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property parentResultSheetNumber() As String
            Get
                Return Me.parentResultSheetNumberField
            End Get
            Set
                Me.parentResultSheetNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as xs:date, so a time of day set here is lost when the result is sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property shippingDate() As Date
            Get
                Return Me.shippingDateField
            End Get
            Set
                Me.shippingDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingDateSpecified() As Boolean
            Get
                Return Me.shippingDateFieldSpecified
            End Get
            Set
                Me.shippingDateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyIdentifier() As companyIdentifier
            Get
                Return Me.companyIdentifierField
            End Get
            Set
                Me.companyIdentifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterId() As dosimeterIdentifier
            Get
                Return Me.dosimeterIdField
            End Get
            Set
                Me.dosimeterIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property awstDosimeterNumber() As String
            Get
                Return Me.awstDosimeterNumberField
            End Get
            Set
                Me.awstDosimeterNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dosimeterSpecificationName() As String
            Get
                Return Me.dosimeterSpecificationNameField
            End Get
            Set
                Me.dosimeterSpecificationNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' substituteResult, reportedInMonthlyReport and reportedInSpecialReport are plain Booleans
        ''' without flags, so each result always states all three.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property substituteResult() As Boolean
            Get
                Return Me.substituteResultField
            End Get
            Set
                Me.substituteResultField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property reportedInMonthlyReport() As Boolean
            Get
                Return Me.reportedInMonthlyReportField
            End Get
            Set
                Me.reportedInMonthlyReportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property reportedInSpecialReport() As Boolean
            Get
                Return Me.reportedInSpecialReportField
            End Get
            Set
                Me.reportedInSpecialReportField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Can be Nothing even when awstEmployeeNumber, lastName and firstName are filled, because
        ''' each of these elements is handled separately.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeId() As employeeIdentifier
            Get
                Return Me.employeeIdField
            End Get
            Set
                Me.employeeIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property awstEmployeeNumber() As String
            Get
                Return Me.awstEmployeeNumberField
            End Get
            Set
                Me.awstEmployeeNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyDivison() As String
            Get
                Return Me.companyDivisonField
            End Get
            Set
                Me.companyDivisonField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingStartDate() As Date
            Get
                Return Me.wearingStartDateField
            End Get
            Set
                Me.wearingStartDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingStartDateSpecified() As Boolean
            Get
                Return Me.wearingStartDateFieldSpecified
            End Get
            Set
                Me.wearingStartDateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property wearingEndDate() As Date
            Get
                Return Me.wearingEndDateField
            End Get
            Set
                Me.wearingEndDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property wearingEndDateSpecified() As Boolean
            Get
                Return Me.wearingEndDateFieldSpecified
            End Get
            Set
                Me.wearingEndDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Element name x_gamma_dose keeps the underscores of the property name; renaming the
        ''' property renames the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property x_gamma_dose() As doseValueDTO
            Get
                Return Me.x_gamma_doseField
            End Get
            Set
                Me.x_gamma_doseField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A free string, not an enum, so the serializer passes any text through unchecked.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationQuality() As String
            Get
                Return Me.radiationQualityField
            End Get
            Set
                Me.radiationQualityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property neutron_dose() As doseValueDTO
            Get
                Return Me.neutron_doseField
            End Get
            Set
                Me.neutron_doseField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property beta_dose() As doseValueDTO
            Get
                Return Me.beta_doseField
            End Get
            Set
                Me.beta_doseField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nonLegal() As Boolean
            Get
                Return Me.nonLegalField
            End Get
            Set
                Me.nonLegalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property unworn() As Boolean
            Get
                Return Me.unwornField
            End Get
            Set
                Me.unwornField = value
            End Set
        End Property
        
        ''' <summary>
        ''' On input an xsi:nil entry comes back as a Nothing item, so code reading the array must
        ''' check HasValue before using an entry; a result with no remarks writes no element, and
        ''' the array may then be Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("measurementRemarkList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property measurementRemarkList() As Nullable(Of measurementRemark)()
            Get
                Return Me.measurementRemarkListField
            End Get
            Set
                Me.measurementRemarkListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' sentBackTooLate and rushMeasurement are always written, false when never assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property sentBackTooLate() As Boolean
            Get
                Return Me.sentBackTooLateField
            End Get
            Set
                Me.sentBackTooLateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property rushMeasurement() As Boolean
            Get
                Return Me.rushMeasurementField
            End Get
            Set
                Me.rushMeasurementField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a meaningful value only when parentResultIdentifierSpecified is True; with the
        ''' flag False the element was absent and this reads 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property parentResultIdentifier() As Long
            Get
                Return Me.parentResultIdentifierField
            End Get
            Set
                Me.parentResultIdentifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property parentResultIdentifierSpecified() As Boolean
            Get
                Return Me.parentResultIdentifierFieldSpecified
            End Get
            Set
                Me.parentResultIdentifierFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Abstract base for the seven list types, each registered with XmlInclude so a base-typed
    ''' element can hold any of them. Because base-class members are serialized first, maxKey and
    ''' moreDataAvailable always precede the subclass's dataList elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(shippedOrderList)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeIdentifierList)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(modifiedAvailableDosimeterList)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(availableDosimeterList)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(shippedDosimeterList)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeList)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(measurementResultList))>  _
    Public MustInherit Class longKeyPageableDTO
        Inherits Object
        
        ''' <summary>
        ''' Written even when 0, since it has no Specified flag; no member in these classes reads or
        ''' updates it or moreDataAvailable.
        ''' </summary>
        Private maxKeyField As Long
        
        Private moreDataAvailableField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property maxKey() As Long
            Get
                Return Me.maxKeyField
            End Get
            Set
                Me.maxKeyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A plain Boolean, false when the sender never set it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property moreDataAvailable() As Boolean
            Get
                Return Me.moreDataAvailableField
            End Get
            Set
                Me.moreDataAvailableField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a page of shippedOrderDTO items together with the inherited maxKey and
    ''' moreDataAvailable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class shippedOrderList
        Inherits longKeyPageableDTO
        
        ''' <summary>
        ''' Items are written as repeated dataList elements directly inside the list element, with
        ''' no wrapping array element; a zero-length array and Nothing both write no dataList
        ''' element, so a receiver cannot tell them apart.
        ''' </summary>
        Private dataListField() As shippedOrderDTO
        
        ''' <summary>
        ''' IsNullable true writes a Nothing item as a dataList element marked xsi:nil, so readers
        ''' of every list here should expect Nothing entries.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As shippedOrderDTO()
            Get
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the other lists, carrying employeeIdentifier items.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeIdentifierList
        Inherits longKeyPageableDTO
        
        Private dataListField() As employeeIdentifier
        
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As employeeIdentifier()
            Get
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Identical in members to availableDosimeterList; being a separate XML type is what lets
    ''' xsi:type tell the two apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class modifiedAvailableDosimeterList
        Inherits longKeyPageableDTO
        
        ''' <summary>
        ''' Typed as availableDosimeterDTO, so a shippedDosimeterDTO cannot be placed in this array.
        ''' </summary>
        Private dataListField() As availableDosimeterDTO
        
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As availableDosimeterDTO()
            Get
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Page of availableDosimeterDTO items; its items' elements carry no xsi:type because they
    ''' match the declared type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class availableDosimeterList
        Inherits longKeyPageableDTO
        
        Private dataListField() As availableDosimeterDTO
        
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As availableDosimeterDTO()
            Get
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Page of shippedDosimeterDTO items, each with the optional state the subclass adds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class shippedDosimeterList
        Inherits longKeyPageableDTO
        
        Private dataListField() As shippedDosimeterDTO
        
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As shippedDosimeterDTO()
            Get
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Page of full employeeDTO records, as opposed to employeeIdentifierList, which carries only
    ''' identifiers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeList
        Inherits longKeyPageableDTO
        
        Private dataListField() As employeeDTO
        
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As employeeDTO()
            Get
                Return Me.dataListField
            End Get
            Set
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An employee record that nests the employeeIdentifier used elsewhere, a company identifier
    ''' and separate person and context objects; any of these references may be Nothing, in which
    ''' case its element is omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeDTO
        Inherits abstractInputDTO
        
        Private employeeIdField As employeeIdentifier
        
        Private companyIdField As companyIdentifier
        
        Private personDataField As employeePersonDTO
        
        Private contextDataField As employeeContextDTO
        
        ''' <summary>
        ''' Always written as a full date and time, like lastModified on dosimeterDTO, since it has
        ''' no flag and no date DataType.
        ''' </summary>
        Private lastModifiedField As Date
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeId() As employeeIdentifier
            Get
                Return Me.employeeIdField
            End Get
            Set
                Me.employeeIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyId() As companyIdentifier
            Get
                Return Me.companyIdField
            End Get
            Set
                Me.companyIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' personData and contextData are separate nested objects, so either can be sent without
        ''' the other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property personData() As employeePersonDTO
            Get
                Return Me.personDataField
            End Get
            Set
                Me.personDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property contextData() As employeeContextDTO
            Get
                Return Me.contextDataField
            End Get
            Set
                Me.contextDataField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property lastModified() As Date
            Get
                Return Me.lastModifiedField
            End Get
            Set
                Me.lastModifiedField = value
            End Set
        End Property
    End Class
End Namespace
