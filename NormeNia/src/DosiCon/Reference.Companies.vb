' Defines the XML data classes exchanged with a SOAP-style service through XmlSerializer. They
' cover an employee's personal and monitoring data, a company with its addresses and contact
' person, a page of measurement results, article entries, and a family of response messages that
' pair a severity and text with an area-specific message code. Each class only keeps values in
' private fields behind plain property pairs, so every rule on the wire comes from the
' serialization attributes. Value-typed optional members have an XmlIgnore'd companion Boolean
' ending in Specified, and a caller must set that flag along with the value for the element to be
' written. The two MustInherit bases list their subclasses with XmlInclude, so an instance
' declared as the base type is written and read back with xsi:type naming the concrete class.
Option Strict On
Option Explicit On


Namespace DosiCon
    
    ''' <summary>
    ''' Carries one employee's personal data. Because it inherits abstractInputDTO, the serializer
    ''' writes the base class's members before these elements. There is no element name override, so
    ''' each property name below is its XML element name, and renaming a property changes the wire
    ''' format.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeePersonDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' String fields start as Nothing. XmlSerializer omits a Nothing string, because no
        ''' IsNullable is set, but writes an empty element for an empty string, so "" and Nothing
        ''' reach the receiver differently.
        ''' </summary>
        Private lastNameField As String
        
        Private firstNameField As String
        
        ''' <summary>
        ''' An enum can never be Nothing, so this field alone cannot show whether a gender was
        ''' given; genderFieldSpecified carries that.
        ''' </summary>
        Private genderField As gender
        
        ''' <summary>
        ''' Presence flag for genderField. It stays False until set by the caller, or until the
        ''' serializer finds a gender element while reading.
        ''' </summary>
        Private genderFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the Date default until assigned; dateOfBirthFieldSpecified decides whether that
        ''' value is ever sent.
        ''' </summary>
        Private dateOfBirthField As Date
        
        Private dateOfBirthFieldSpecified As Boolean
        
        Private nameOfBirthField As String
        
        Private placeOfBirthField As String
        
        Private radiationPassportNoField As String
        
        Private ssrNummerField As String
        
        ''' <summary>
        ''' The two nationality slots are independent strings; nothing here orders them or forbids
        ''' the same value in both.
        ''' </summary>
        Private nationalitaet1Field As String
        
        Private nationalitaet2Field As String
        
        ''' <summary>
        ''' There is no Specified partner, so this flag is always written; an instance that was
        ''' never touched sends False rather than leaving the element out.
        ''' </summary>
        Private currentlyMonitoredField As Boolean
        
        ''' <summary>
        ''' Optional like gender: its presence is tracked separately by
        ''' jobClassificationFieldSpecified.
        ''' </summary>
        Private jobClassificationField As jobClassification
        
        Private jobClassificationFieldSpecified As Boolean
        
        ''' <summary>
        ''' Optional enum whose presence is tracked by radProtAreaFieldSpecified.
        ''' </summary>
        Private radProtAreaField As radProtArea
        
        Private radProtAreaFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is always serialized, like currentlyMonitoredField, with a default of False.
        ''' </summary>
        Private assignOnShipmentField As Boolean
        
        ''' <summary>
        ''' The field name is spelled as the element name is spelled, and the property below follows
        ''' it, so correcting the spelling would change the XML element name.
        ''' </summary>
        Private companyDivisonField As String
        
        Private awstPersonIdField As String
        
        Private degreeField As String
        
        Private extPersonNumberField As String
        
        ''' <summary>
        ''' Form Unqualified writes this child element without the type's namespace, while the
        ''' containing type still belongs to the namespace given in its XmlTypeAttribute.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property lastName() As String
            Get
                ' Returns the stored reference as it is, with no default put in place of Nothing.
                Return Me.lastNameField
            End Get
            Set
                ' Stores any value, Nothing included; no trimming, length or format check happens
                ' here.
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
        
        ''' <summary>
        ''' The serializer writes gender only when genderSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property gender() As gender
            Get
                Return Me.genderField
            End Get
            Set
                ' Assigning gender does not raise genderSpecified. A caller who sets only this
                ' property sends no gender element at all.
                Me.genderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, and XmlSerializer reads it by the
        ''' Specified naming rule. For example, gender set with the flag False sends nothing, and
        ''' gender set with the flag True sends the element. On reading, the flag turns True only
        ''' when a gender element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property genderSpecified() As Boolean
            Get
                Return Me.genderFieldSpecified
            End Get
            Set
                Me.genderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "date" writes an xs:date, so only the calendar day is sent. A value holding
        ''' 14:30 on some day comes back from a round trip as midnight of that same day.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property dateOfBirth() As Date
            Get
                Return Me.dateOfBirthField
            End Get
            Set
                ' As with gender, the matching Specified flag must also be set, or the birth date
                ' is left out.
                Me.dateOfBirthField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without this flag, an unset Date would be sent as the Date default and read as a real
        ''' birth date. Keeping it False leaves the element out instead.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dateOfBirthSpecified() As Boolean
            Get
                Return Me.dateOfBirthFieldSpecified
            End Get
            Set
                Me.dateOfBirthFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like every string member, this is omitted when Nothing and sent as an empty element when
        ''' "".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nameOfBirth() As String
            Get
                Return Me.nameOfBirthField
            End Get
            Set
                Me.nameOfBirthField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property placeOfBirth() As String
            Get
                Return Me.placeOfBirthField
            End Get
            Set
                Me.placeOfBirthField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is a free string, so any format checking is left to the code that fills it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationPassportNo() As String
            Get
                Return Me.radiationPassportNoField
            End Get
            Set
                Me.radiationPassportNoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ssrNummer() As String
            Get
                Return Me.ssrNummerField
            End Get
            Set
                Me.ssrNummerField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nationalitaet1() As String
            Get
                Return Me.nationalitaet1Field
            End Get
            Set
                Me.nationalitaet1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nationalitaet2() As String
            Get
                Return Me.nationalitaet2Field
            End Get
            Set
                Me.nationalitaet2Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is always present in the XML. To tell "not monitored" apart from "unknown", the
        ''' only choice this type offers is False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property currentlyMonitored() As Boolean
            Get
                Return Me.currentlyMonitoredField
            End Get
            Set
                Me.currentlyMonitoredField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written only when jobClassificationSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property jobClassification() As jobClassification
            Get
                Return Me.jobClassificationField
            End Get
            Set
                ' The setter leaves jobClassificationSpecified alone, so both assignments are
                ' needed.
                Me.jobClassificationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer reads this to decide on the jobClassification element. When reading, it
        ''' becomes True only if the element appeared, so the enum's zero value alone cannot prove
        ''' presence.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property jobClassificationSpecified() As Boolean
            Get
                Return Me.jobClassificationFieldSpecified
            End Get
            Set
                Me.jobClassificationFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written only when radProtAreaSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radProtArea() As radProtArea
            Get
                Return Me.radProtAreaField
            End Get
            Set
                ' Setting the area without raising radProtAreaSpecified keeps it off the wire.
                Me.radProtAreaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the presence flag for radProtArea. Check it after deserializing, before trusting
        ''' the enum value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property radProtAreaSpecified() As Boolean
            Get
                Return Me.radProtAreaFieldSpecified
            End Get
            Set
                Me.radProtAreaFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This has no Specified partner, so False is sent whenever the caller leaves it alone.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property assignOnShipment() As Boolean
            Get
                Return Me.assignOnShipmentField
            End Get
            Set
                Me.assignOnShipmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name is taken from the property name exactly as spelled.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyDivison() As String
            Get
                Return Me.companyDivisonField
            End Get
            Set
                Me.companyDivisonField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an opaque identifier string, stored and sent unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property awstPersonId() As String
            Get
                Return Me.awstPersonIdField
            End Get
            Set
                Me.awstPersonIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property degree() As String
            Get
                Return Me.degreeField
            End Get
            Set
                Me.degreeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This string is stored and sent as given; no uniqueness is enforced here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property extPersonNumber() As String
            Get
                Return Me.extPersonNumberField
            End Get
            Set
                Me.extPersonNumberField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes the monitoring context of an employee: a reason, three independent optional
    ''' radiation codes, two always-sent flags and three nuclide slots. It shares the
    ''' abstractInputDTO base with employeePersonDTO but holds none of its members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeContextDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' There is no Specified partner, so the reason is always written; a fresh instance sends
        ''' the enum's zero value.
        ''' </summary>
        Private monitoringReasonField As monitoringReason
        
        ''' <summary>
        ''' Each of the three radiation codes has its own presence flag, so any combination of E, N
        ''' and X may be sent, including none.
        ''' </summary>
        Private radiationCodeEField As radiationCodeE
        
        Private radiationCodeEFieldSpecified As Boolean
        
        Private radiationCodeNField As radiationCodeN
        
        Private radiationCodeNFieldSpecified As Boolean
        
        Private radiationCodeXField As radiationCodeX
        
        Private radiationCodeXFieldSpecified As Boolean
        
        ''' <summary>
        ''' Both Boolean flags are always serialized and default to False.
        ''' </summary>
        Private reactorField As Boolean
        
        Private openSubstanceField As Boolean
        
        ''' <summary>
        ''' The nuclides occupy three fixed slots rather than a list. Unused slots left as Nothing
        ''' are omitted, so a receiver may see only nuclide2 if nuclide1 was never set.
        ''' </summary>
        Private nuclide1Field As String
        
        Private nuclide2Field As String
        
        Private nuclide3Field As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property monitoringReason() As monitoringReason
            Get
                ' Returns the reason, which holds the zero value until assigned.
                Return Me.monitoringReasonField
            End Get
            Set
                Me.monitoringReasonField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written only when radiationCodeESpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationCodeE() As radiationCodeE
            Get
                Return Me.radiationCodeEField
            End Get
            Set
                ' Assigning code E does not mark it present; radiationCodeESpecified must follow.
                Me.radiationCodeEField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the presence switch for radiationCodeE; XmlIgnore keeps it out of the XML
        ''' itself.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property radiationCodeESpecified() As Boolean
            Get
                Return Me.radiationCodeEFieldSpecified
            End Get
            Set
                Me.radiationCodeEFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written only when radiationCodeNSpecified is True, independently of codes E and
        ''' X.
        ''' </summary>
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
        ''' For example, with N set and this False, only E and X can appear in the output.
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
        ''' This is written only when radiationCodeXSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationCodeX() As radiationCodeX
            Get
                Return Me.radiationCodeXField
            End Get
            Set
                Me.radiationCodeXField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After reading, this reports whether an X element was actually present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property radiationCodeXSpecified() As Boolean
            Get
                Return Me.radiationCodeXFieldSpecified
            End Get
            Set
                Me.radiationCodeXFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is always emitted; there is no way here to omit it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property reactor() As Boolean
            Get
                Return Me.reactorField
            End Get
            Set
                Me.reactorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is always emitted, with a default of False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property openSubstance() As Boolean
            Get
                Return Me.openSubstanceField
            End Get
            Set
                Me.openSubstanceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This slot is independent of the other two; no order or uniqueness across them is kept.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nuclide1() As String
            Get
                Return Me.nuclide1Field
            End Get
            Set
                Me.nuclide1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nuclide2() As String
            Get
                Return Me.nuclide2Field
            End Get
            Set
                Me.nuclide2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nuclide3() As String
            Get
                Return Me.nuclide3Field
            End Get
            Set
                Me.nuclide3Field = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps one page of measurement results. The paging data comes from the longKeyPageableDTO
    ''' base, and this class adds only the result array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class measurementResultList
        Inherits longKeyPageableDTO
        
        ''' <summary>
        ''' The array field is Nothing until assigned.
        ''' </summary>
        Private dataListField() As measurementResultDTO
        
        ''' <summary>
        ''' Naming the element without an XmlArray attribute writes each item as its own dataList
        ''' element directly under this one, with no wrapper. IsNullable makes a Nothing entry
        ''' appear as a nil element instead of disappearing. For example, three items with the
        ''' middle one Nothing give three dataList elements, the second carrying xsi:nil="true".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("dataList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property dataList() As measurementResultDTO()
            Get
                ' Returns the same array instance, so changing its items changes this object.
                Return Me.dataListField
            End Get
            Set
                ' Keeps the caller's array reference; later edits to that array show through this
                ' property.
                Me.dataListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A plain article entry with no base class, so it belongs to neither the abstractDTO nor the
    ''' abstractInputDTO hierarchy.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class availableArticleDTO
        
        Private articleIdentifierField As articleIdentifier
        
        Private articleNameField As String
        
        Private articleNumberField As String
        
        ''' <summary>
        ''' This is serialized as a nested element of type articleIdentifier.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleIdentifier() As articleIdentifier
            Get
                Return Me.articleIdentifierField
            End Get
            Set
                Me.articleIdentifierField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is omitted when Nothing and sent as empty when "".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleName() As String
            Get
                Return Me.articleNameField
            End Get
            Set
                Me.articleNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A String keeps leading zeros and any separators exactly as entered.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property articleNumber() As String
            Get
                Return Me.articleNumberField
            End Get
            Set
                Me.articleNumberField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An empty base class that cannot be instantiated. XmlInclude tells the serializer that
    ''' companyDTO may stand wherever abstractDTO is declared, and it is then written with xsi:type.
    ''' A new subclass needs its own XmlInclude, otherwise XmlSerializer rejects it as an unexpected
    ''' type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyDTO)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public MustInherit Class abstractDTO
    End Class
    
    ''' <summary>
    ''' A full company record. It is the one concrete subclass listed for abstractDTO, and it nests
    ''' four address slots of one type plus a contact person.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyDTO
        Inherits abstractDTO
        
        ''' <summary>
        ''' Identifier object written as a nested companyId element.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        Private nameField As String
        
        ''' <summary>
        ''' This is always serialized, so an untouched instance reports the company as inactive.
        ''' </summary>
        Private companyActiveField As Boolean
        
        ''' <summary>
        ''' Optional enum whose presence is tracked by companyClassificationFieldSpecified.
        ''' </summary>
        Private companyClassificationField As companyClassification
        
        Private companyClassificationFieldSpecified As Boolean
        
        Private ustidField As String
        
        Private phonenumberField As String
        
        Private faxnumberField As String
        
        Private baCompanyNumberField As String
        
        ''' <summary>
        ''' This has no Specified partner and no DataType, so it is always written as a full
        ''' xs:dateTime, time of day included, unlike the date-only dateOfBirth.
        ''' </summary>
        Private lastModifiedField As Date
        
        ''' <summary>
        ''' The four address fields share one class, and assignment stores references. One
        ''' companyAddressDTO placed in two slots is a single object, so editing it changes both.
        ''' </summary>
        Private mainAddressField As companyAddressDTO
        
        Private shippingAddressField As companyAddressDTO
        
        Private resultAddressField As companyAddressDTO
        
        Private billingAddressField As companyAddressDTO
        
        ''' <summary>
        ''' This contact person is the only contactPersonDTO reference in these classes.
        ''' </summary>
        Private strahlenschutzbeauftragterField As contactPersonDTO
        
        ''' <summary>
        ''' No IsNullable is set, so the element is left out when the identifier is Nothing.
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Write-through flag that the serializer always includes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyActive() As Boolean
            Get
                Return Me.companyActiveField
            End Get
            Set
                Me.companyActiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is sent only when companyClassificationSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyClassification() As companyClassification
            Get
                Return Me.companyClassificationField
            End Get
            Set
                Me.companyClassificationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After reading, False here means no classification element arrived, whatever the enum
        ''' field holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property companyClassificationSpecified() As Boolean
            Get
                Return Me.companyClassificationFieldSpecified
            End Get
            Set
                Me.companyClassificationFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string whose element name follows the property name as spelled.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ustid() As String
            Get
                Return Me.ustidField
            End Get
            Set
                Me.ustidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property phonenumber() As String
            Get
                Return Me.phonenumberField
            End Get
            Set
                Me.phonenumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property faxnumber() As String
            Get
                Return Me.faxnumberField
            End Get
            Set
                Me.faxnumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is stored and sent verbatim; the name is used as it stands.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property baCompanyNumber() As String
            Get
                Return Me.baCompanyNumberField
            End Get
            Set
                Me.baCompanyNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this is never set, it goes out as the Date default rather than being omitted.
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
        
        ''' <summary>
        ''' Unlike the other three addresses this has no IsNullable, so a Nothing main address drops
        ''' the element entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mainAddress() As companyAddressDTO
            Get
                Return Me.mainAddressField
            End Get
            Set
                Me.mainAddressField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable:=true writes Nothing as an empty shippingAddress element with xsi:nil="true",
        ''' so the receiver sees an explicit absence. Reading that nil element sets the property
        ''' back to Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property shippingAddress() As companyAddressDTO
            Get
                Return Me.shippingAddressField
            End Get
            Set
                Me.shippingAddressField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is nullable in the same way as shippingAddress; a Nothing value is sent as an
        ''' explicit nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property resultAddress() As companyAddressDTO
            Get
                Return Me.resultAddressField
            End Get
            Set
                Me.resultAddressField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Again Nothing becomes xsi:nil rather than a missing element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property billingAddress() As companyAddressDTO
            Get
                Return Me.billingAddressField
            End Get
            Set
                Me.billingAddressField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is nullable too, so Nothing is sent as a nil element carrying no contact fields.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property strahlenschutzbeauftragter() As contactPersonDTO
            Get
                Return Me.strahlenschutzbeauftragterField
            End Get
            Set
                ' Stores the reference, so the same contactPersonDTO shared with other code stays
                ' linked.
                Me.strahlenschutzbeauftragterField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A single postal address used by companyDTO for its main, shipping, result and billing slots.
    ''' It inherits abstractInputDTO, and its own addressType travels with it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyAddressDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' There is no Specified partner, so the type is always written, and a fresh instance sends
        ''' the enum's zero value.
        ''' </summary>
        Private addressTypeField As addressType
        
        ''' <summary>
        ''' Three name lines plus one extra line are fixed slots; each one left as Nothing is
        ''' omitted on its own.
        ''' </summary>
        Private nameLine1Field As String
        
        Private nameLine2Field As String
        
        Private nameLine3Field As String
        
        Private additionalLineField As String
        
        ''' <summary>
        ''' Kept as text, so formats with letters or leading zeros pass through unchanged.
        ''' </summary>
        Private postalCodeField As String
        
        Private cityField As String
        
        Private poboxField As String
        
        Private streetField As String
        
        Private houseNumberField As String
        
        ''' <summary>
        ''' Always serialized like addressType, with no presence flag.
        ''' </summary>
        Private countryField As country
        
        ''' <summary>
        ''' Because one instance can fill several company slots, a shared instance carries just one
        ''' addressType for all of them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property addressType() As addressType
            Get
                Return Me.addressTypeField
            End Get
            Set
                Me.addressTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nameLine1() As String
            Get
                Return Me.nameLine1Field
            End Get
            Set
                Me.nameLine1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nameLine2() As String
            Get
                Return Me.nameLine2Field
            End Get
            Set
                Me.nameLine2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nameLine3() As String
            Get
                Return Me.nameLine3Field
            End Get
            Set
                Me.nameLine3Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' An optional free-text line, omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property additionalLine() As String
            Get
                Return Me.additionalLineField
            End Get
            Set
                Me.additionalLineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is independent of street and houseNumber; nothing here requires either one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property pobox() As String
            Get
                Return Me.poboxField
            End Get
            Set
                Me.poboxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property street() As String
            Get
                Return Me.streetField
            End Get
            Set
                Me.streetField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A String, so values such as a number with a letter suffix are kept as given.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property houseNumber() As String
            Get
                Return Me.houseNumberField
            End Get
            Set
                Me.houseNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is always written, even when no other address field was set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property country() As country
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Contact person data with its own gender presence flag. It is a separate class from
    ''' employeePersonDTO, so a change to one does not alter the other's XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class contactPersonDTO
        Inherits abstractInputDTO
        
        Private lastNameField As String
        
        Private firstNameField As String
        
        Private degreeField As String
        
        ''' <summary>
        ''' Optional enum, present only when genderFieldSpecified is True.
        ''' </summary>
        Private genderField As gender
        
        ''' <summary>
        ''' Presence flag for this contact's gender, separate from any employee's.
        ''' </summary>
        Private genderFieldSpecified As Boolean
        
        Private phoneField As String
        
        Private faxField As String
        
        Private emailField As String
        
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
        Public Property degree() As String
            Get
                Return Me.degreeField
            End Get
            Set
                Me.degreeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written only when genderSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property gender() As gender
            Get
                Return Me.genderField
            End Get
            Set
                ' Setting the gender here does not make it present on the wire.
                Me.genderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore'd switch that the serializer reads; on deserialization it turns True only when
        ''' a gender element was found.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property genderSpecified() As Boolean
            Get
                Return Me.genderFieldSpecified
            End Get
            Set
                Me.genderFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as a raw string with no format check.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Common base for service replies, carrying a severity and a free-text note. Its six
    ''' XmlInclude entries let a reply declared as this type be read as any listed subclass through
    ''' xsi:type. A subclass not listed here cannot be serialized through the base type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(dosimeterOrderResponseMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(articleResponseMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(addressResponseMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyResponseMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(assignmentResponseMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeResponseMessage)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public MustInherit Class abstractResponseMessage
        
        ''' <summary>
        ''' This has no Specified partner, so severity is always written, and a reply built without
        ''' setting it sends the enum's zero value.
        ''' </summary>
        Private severityField As severity
        
        ''' <summary>
        ''' This is optional text, omitted when Nothing.
        ''' </summary>
        Private additionalInfoField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property severity() As severity
            Get
                Return Me.severityField
            End Get
            Set
                Me.severityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property additionalInfo() As String
            Get
                Return Me.additionalInfoField
            End Get
            Set
                Me.additionalInfoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply for dosimeter orders. It adds one optional message code whose enum type is specific to
    ''' this area.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterOrderResponseMessage
        Inherits abstractResponseMessage
        
        ''' <summary>
        ''' The enum cannot be Nothing, so presence rests on messageCodeFieldSpecified.
        ''' </summary>
        Private messageCodeField As DosimeterOrderResponseMessageCode
        
        Private messageCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is written only when messageCodeSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageCode() As DosimeterOrderResponseMessageCode
            Get
                Return Me.messageCodeField
            End Get
            Set
                ' The setter does not raise messageCodeSpecified; both must be set for the code to
                ' be sent.
                Me.messageCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When reading, check this first. If the element was missing, messageCode holds the enum's
        ''' zero value, which looks the same as a real code with that value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageCodeSpecified() As Boolean
            Get
                Return Me.messageCodeFieldSpecified
            End Get
            Set
                Me.messageCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply for article operations, with the same shape as the other replies but its own code
    ''' enum.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class articleResponseMessage
        Inherits abstractResponseMessage
        
        Private messageCodeField As ArticleResponseMessageCode
        
        Private messageCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is sent only when messageCodeSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageCode() As ArticleResponseMessageCode
            Get
                Return Me.messageCodeField
            End Get
            Set
                Me.messageCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This reports whether a messageCode element was actually received.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageCodeSpecified() As Boolean
            Get
                Return Me.messageCodeFieldSpecified
            End Get
            Set
                Me.messageCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply for address operations. It has only the base severity and text plus an optional
    ''' address-specific code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class addressResponseMessage
        Inherits abstractResponseMessage
        
        Private messageCodeField As AddressResponseMessageCode
        
        Private messageCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Omitted unless messageCodeSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageCode() As AddressResponseMessageCode
            Get
                Return Me.messageCodeField
            End Get
            Set
                Me.messageCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' False after reading means the reply carried no code, whatever messageCode holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageCodeSpecified() As Boolean
            Get
                Return Me.messageCodeFieldSpecified
            End Get
            Set
                Me.messageCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply for company operations, adding a company-specific message code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyResponseMessage
        Inherits abstractResponseMessage
        
        Private messageCodeField As CompanyResponseMessageCode
        
        Private messageCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is written only when its Specified flag is set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageCode() As CompanyResponseMessageCode
            Get
                Return Me.messageCodeField
            End Get
            Set
                Me.messageCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This must be set to True alongside messageCode when building a reply to send.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageCodeSpecified() As Boolean
            Get
                Return Me.messageCodeFieldSpecified
            End Get
            Set
                Me.messageCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply for assignment operations, adding an assignment-specific message code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class assignmentResponseMessage
        Inherits abstractResponseMessage
        
        Private messageCodeField As AssignmentResponseMessageCode
        
        Private messageCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is sent only when messageCodeSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageCode() As AssignmentResponseMessageCode
            Get
                Return Me.messageCodeField
            End Get
            Set
                Me.messageCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the presence flag for the assignment code; XmlIgnore keeps it off the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageCodeSpecified() As Boolean
            Get
                Return Me.messageCodeFieldSpecified
            End Get
            Set
                Me.messageCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply for employee operations, the last of the six subclasses listed on
    ''' abstractResponseMessage.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeResponseMessage
        Inherits abstractResponseMessage
        
        Private messageCodeField As EmployeeResponseMessageCode
        
        Private messageCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' The employee-specific code is written only when messageCodeSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property messageCode() As EmployeeResponseMessageCode
            Get
                Return Me.messageCodeField
            End Get
            Set
                Me.messageCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After deserializing, True here confirms that the employee message code element was
        ''' present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property messageCodeSpecified() As Boolean
            Get
                Return Me.messageCodeFieldSpecified
            End Get
            Set
                Me.messageCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
