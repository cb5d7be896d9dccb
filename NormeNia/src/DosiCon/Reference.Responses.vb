' Describes the XML messages exchanged with a web service about company, employee, article,
' dosimeter-order and assignment records, plus the argument objects that deliver results of
' asynchronous calls. Every response type derives from abstractResponse, which holds a shared
' result and lists its subclasses so XmlSerializer can read and write any of them through the base
' type. Each subclass adds identifiers for the affected records and an array of per-entry
' messages. The input DTOs derive from abstractInputDTO and are property bags; their attributes
' fix element names, namespace form, date formatting and which optional values are sent. The
' completed-event classes keep a results array and expose only its first slot, and only after
' checking for an error or cancellation.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DosiCon
    
    ''' <summary>
    ''' Base of every response. The XmlInclude list lets XmlSerializer handle a subclass wherever
    ''' abstractResponse is the declared type: on read it maps the element's xsi:type to one of
    ''' these classes, and on write it emits that xsi:type. A new response subclass that is missing
    ''' from this list fails to serialize through a base-typed member. MustInherit means the
    ''' serializer always needs one of the concrete subclasses. employeeCreateResponse is listed
    ''' both here and on employeeUpdateResponse, so it resolves through either base.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeCreateResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeUpdateResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyUpdateResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(articleUpdateResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeDeleteResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(assignmentResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(dosimeterOrderUpdateResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(companyAddressUpdateResponse))>  _
    Public MustInherit Class abstractResponse
        
        ''' <summary>
        ''' Outcome shared by every response subclass. It stays Nothing when the result element is
        ''' absent from the XML, so callers must handle a missing result.
        ''' </summary>
        Private resultField As responseResult
        
        ''' <summary>
        ''' Unqualified form writes and matches the element without the type's namespace. Changing
        ''' Form would put the element in a different namespace, and XmlSerializer would then skip
        ''' it on read and emit an element the other side does not match.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property result() As responseResult
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to a dosimeter-order update. It carries the company the order belongs to plus the
    ''' messages for the individual entries, alongside the inherited result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterOrderUpdateResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Identifies the company the reply refers to. It is Nothing when the element was not
        ''' present.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        ''' <summary>
        ''' Backing array for the entry messages. It is Nothing until it is assigned or filled by
        ''' deserialization.
        ''' </summary>
        Private responseEntryListField() As dosimeterOrderResponseMessage
        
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
        ''' The explicit element name makes each array item a separate responseEntryList element
        ''' directly inside the response, with no wrapper element. Three messages therefore appear
        ''' as three sibling responseEntryList elements. The name must stay exactly as it is for the
        ''' array to be matched on read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As dosimeterOrderResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to an article update. Unlike the order reply, it is keyed by both the company and the
    ''' article.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class articleUpdateResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Company whose article was updated. It pairs with articleId to locate the record.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        ''' <summary>
        ''' Article the reply refers to. It is Nothing when the element is absent.
        ''' </summary>
        Private articleIdField As articleIdentifier
        
        ''' <summary>
        ''' Per-entry messages for the article update. They are stored as a flat array, and each
        ''' item is written as its own element.
        ''' </summary>
        Private responseEntryListField() As articleResponseMessage
        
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
        Public Property articleId() As articleIdentifier
            Get
                Return Me.articleIdField
            End Get
            Set
                Me.articleIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with the other responses, each item is a sibling responseEntryList element with no
        ''' wrapper. An unset array writes no elements at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As articleResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to an employee deletion. It identifies the record by employee alone and carries no
    ''' company identifier.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeDeleteResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Employee the deletion applies to.
        ''' </summary>
        Private employeeIdField As employeeIdentifier
        
        Private responseEntryListField() As employeeResponseMessage
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeId() As employeeIdentifier
            Get
                Return Me.employeeIdField
            End Get
            Set
                Me.employeeIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each message is written as its own responseEntryList element. The item type is the same
        ''' message type used by employeeUpdateResponse.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As employeeResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to a company address change. The three delete-address completion classes below all
    ''' expose their result as this type, so it is not tied to one kind of address.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyAddressUpdateResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Company whose address was changed. The address itself is not identified in this reply.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        Private responseEntryListField() As addressResponseMessage
        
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
        ''' Per-entry address messages, each written as a separate responseEntryList element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As addressResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to a company update. It has the same shape as the address reply but carries
    ''' company-specific entry messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyUpdateResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Company the update was applied to.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        Private responseEntryListField() As companyResponseMessage
        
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
        ''' Each company message is written as its own responseEntryList element with no wrapper
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As companyResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to a dosimeter assignment. It is keyed by both the dosimeter and the employee, so one
    ''' reply describes one pairing. assignDosimetersInListCompletedEventArgs returns an array of
    ''' these, one per pairing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class assignmentResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Dosimeter side of the assignment. It is Nothing if the element was absent.
        ''' </summary>
        Private dosimeterIdField As dosimeterIdentifier
        
        ''' <summary>
        ''' Employee side of the assignment.
        ''' </summary>
        Private employeeIdField As employeeIdentifier
        
        Private responseEntryListField() As assignmentResponseMessage
        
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
        Public Property employeeId() As employeeIdentifier
            Get
                Return Me.employeeIdField
            End Get
            Set
                Me.employeeIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assignment messages, written as repeated sibling responseEntryList elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As assignmentResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to an employee update, and also the base of employeeCreateResponse. The XmlInclude
    ''' here lets a member declared as employeeUpdateResponse carry a create reply, which is tagged
    ''' with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(employeeCreateResponse))>  _
    Public Class employeeUpdateResponse
        Inherits abstractResponse
        
        ''' <summary>
        ''' Employee the update applies to. employeeCreateResponse inherits this field.
        ''' </summary>
        Private employeeIdField As employeeIdentifier
        
        Private responseEntryListField() As employeeResponseMessage
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeId() As employeeIdentifier
            Get
                Return Me.employeeIdField
            End Get
            Set
                Me.employeeIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Messages for the update, each written as a separate responseEntryList element.
        ''' employeeCreateResponse inherits this property.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("responseEntryList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseEntryList() As employeeResponseMessage()
            Get
                Return Me.responseEntryListField
            End Get
            Set
                Me.responseEntryListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to an employee creation. It inherits result, employeeId and responseEntryList and adds
    ''' two members. XmlSerializer writes base-class members before derived ones, so the element
    ''' order is result, employeeId, responseEntryList, externalKey, duplicateEmployeeList.
    ''' Reordering the inheritance would change that order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeCreateResponse
        Inherits employeeUpdateResponse
        
        ''' <summary>
        ''' Matches employeeCreateDTO.externalKey in name and type. A null value leaves the element
        ''' out of the XML entirely.
        ''' </summary>
        Private externalKeyField As String
        
        ''' <summary>
        ''' Identifiers of existing employees reported alongside the creation. The array is Nothing
        ''' when no such elements were received.
        ''' </summary>
        Private duplicateEmployeeListField() As employeeIdentifier
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property externalKey() As String
            Get
                Return Me.externalKeyField
            End Get
            Set
                Me.externalKeyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable makes a Nothing entry inside the array be written as an element marked
        ''' xsi:nil instead of being dropped. The array therefore keeps its length and positions
        ''' across a round trip, and reading a nil element yields a Nothing entry.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("duplicateEmployeeList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property duplicateEmployeeList() As employeeIdentifier()
            Get
                Return Me.duplicateEmployeeListField
            End Get
            Set
                Me.duplicateEmployeeListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request describing a change to a dosimeter order. Its dates, quantities and flag are value
    ''' types with no Specified companion, so they are always written. A date that was never set
    ''' goes out as the minimum date, and an unset quantity goes out as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class dosimeterOrderUpdateDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Company placing or holding the order. When it is Nothing, the element is omitted.
        ''' </summary>
        Private companyIdentifierField As companyIdentifier
        
        ''' <summary>
        ''' Dosimeter type the order line refers to.
        ''' </summary>
        Private dosimeterTypeIdentifierField As dosimeterTypeIdentifier
        
        Private wearingPeriodTypeField As wearingPeriodType
        
        ''' <summary>
        ''' Start of the wearing period. It has no Specified flag and is always sent.
        ''' </summary>
        Private wearingStartDateField As Date
        
        ''' <summary>
        ''' End of the wearing period. Nothing here checks that it is on or after wearingStartDate.
        ''' </summary>
        Private wearingEndDateField As Date
        
        ''' <summary>
        ''' Quantity before the change. It is sent together with newQuantity, so the service sees
        ''' both counts. An order going from 5 to 8 sends oldQuantity 5 and newQuantity 8.
        ''' </summary>
        Private oldQuantityField As Integer
        
        ''' <summary>
        ''' Quantity after the change. An unset value is sent as 0, not omitted.
        ''' </summary>
        Private newQuantityField As Integer
        
        ''' <summary>
        ''' Always written as true or false. Leaving it unset sends false.
        ''' </summary>
        Private defaultRequirementField As Boolean
        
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
        Public Property dosimeterTypeIdentifier() As dosimeterTypeIdentifier
            Get
                Return Me.dosimeterTypeIdentifierField
            End Get
            Set
                Me.dosimeterTypeIdentifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property wearingPeriodType() As wearingPeriodType
            Get
                Return Me.wearingPeriodTypeField
            End Get
            Set
                Me.wearingPeriodTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType date writes only the calendar day in yyyy-MM-dd form. Any time of day is
        ''' dropped, so a value set to mid-afternoon reads back at midnight of the same day.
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
        
        ''' <summary>
        ''' Uses the same date-only format as wearingStartDate, so both ends of the period lose
        ''' their time of day.
        ''' </summary>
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
        ''' Written on every request, including when it is 0. The service cannot distinguish "not
        ''' given" from zero.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property oldQuantity() As Integer
            Get
                Return Me.oldQuantityField
            End Get
            Set
                Me.oldQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property newQuantity() As Integer
            Get
                Return Me.newQuantityField
            End Get
            Set
                Me.newQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property defaultRequirement() As Boolean
            Get
                Return Me.defaultRequirementField
            End Get
            Set
                Me.defaultRequirementField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request that changes the quantity of an ordered article for a company.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class orderedArticleUpdateDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Company that owns the article order.
        ''' </summary>
        Private companyIdentifierField As companyIdentifier
        
        ''' <summary>
        ''' Article whose quantity is being changed.
        ''' </summary>
        Private articleIdentifierField As articleIdentifier
        
        ''' <summary>
        ''' New quantity. It has no Specified companion, so it is always sent, as 0 when unset.
        ''' </summary>
        Private quantityField As Integer
        
        ''' <summary>
        ''' Nullable, so "no value" can be represented separately from any real date.
        ''' </summary>
        Private lastModifiedDateField As System.Nullable(Of Date)
        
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
        Public Property articleIdentifier() As articleIdentifier
            Get
                Return Me.articleIdentifierField
            End Get
            Set
                Me.articleIdentifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property quantity() As Integer
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With IsNullable, a missing value is written as an element marked xsi:nil rather than
        ''' being left out, and reading such an element gives back Nothing. Without a DataType, the
        ''' full date and time are kept.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property lastModifiedDate() As System.Nullable(Of Date)
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request that updates a company's details. Its optional enum-like value is guarded by a
    ''' Specified flag, and its strings and nested contact are left out when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class companyUpdateDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' Company being updated. This is the only identifier in the request.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        ''' <summary>
        ''' Value is written only when companyClassificationSpecified is True.
        ''' </summary>
        Private companyClassificationField As companyClassification
        
        ''' <summary>
        ''' Backing flag for companyClassificationSpecified. It defaults to False, so the
        ''' classification is not sent unless this flag is set.
        ''' </summary>
        Private companyClassificationFieldSpecified As Boolean
        
        Private ustidField As String
        
        Private phonenumberField As String
        
        Private faxnumberField As String
        
        Private baCompanyNumberField As String
        
        Private strahlenschutzbeauftragterField As contactPersonDTO
        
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
        ''' Setting this property alone does not send it. The caller must also set
        ''' companyClassificationSpecified to True, or the value is silently left out.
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
        ''' XmlSerializer reads this flag to decide whether to write companyClassification, and sets
        ''' it to True on read when the element is present. XmlIgnore keeps the flag itself out of
        ''' the XML.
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
        ''' When Nothing, the element is omitted. An empty string is written as an empty element,
        ''' which the service receives differently.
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
        
        ''' <summary>
        ''' Like the other strings here, Nothing omits the element and an empty string sends an
        ''' empty one.
        ''' </summary>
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
        ''' The element name comes from the property name, so renaming the property changes the XML
        ''' the service receives.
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
        ''' Nested contact DTO, serialized as a child element with its own members. When Nothing,
        ''' the whole element is omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property strahlenschutzbeauftragter() As contactPersonDTO
            Get
                Return Me.strahlenschutzbeauftragterField
            End Get
            Set
                Me.strahlenschutzbeauftragterField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Personal data for a new employee, nested inside employeeCreateDTO.personData. gender and
    ''' radProtArea are sent only when their Specified flags are set. dateOfBirth,
    ''' currentlyMonitored and assignOnShipment have no flag and are always sent, even at their
    ''' default values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeePersonCreateDTO
        Inherits abstractInputDTO
        
        Private lastNameField As String
        
        Private firstNameField As String
        
        ''' <summary>
        ''' Sent only when genderFieldSpecified is True.
        ''' </summary>
        Private genderField As gender
        
        ''' <summary>
        ''' Backing flag for genderSpecified. It is False by default, so the gender is left out
        ''' unless the flag is set.
        ''' </summary>
        Private genderFieldSpecified As Boolean
        
        Private dateOfBirthField As Date
        
        Private nameOfBirthField As String
        
        Private placeOfBirthField As String
        
        Private radiationPassportNoField As String
        
        Private ssrNummerField As String
        
        Private nationalitaet1Field As String
        
        Private nationalitaet2Field As String
        
        Private currentlyMonitoredField As Boolean
        
        Private jobClassificationField As jobClassification
        
        Private radProtAreaField As radProtArea
        
        Private radProtAreaFieldSpecified As Boolean
        
        Private assignOnShipmentField As Boolean
        
        Private companyDivisonField As String
        
        Private degreeField As String
        
        Private extPersonNumberField As String
        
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
        
        ''' <summary>
        ''' Assigning a gender does not send it by itself. genderSpecified must also be True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property gender() As gender
            Get
                Return Me.genderField
            End Get
            Set
                Me.genderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Controls whether gender is written, and is set to True on read when a gender element
        ''' arrives. XmlIgnore keeps the flag out of the XML.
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
        ''' Written as a date only (yyyy-MM-dd), and always sent. If it is never set, the minimum
        ''' date goes out instead of the element being left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property dateOfBirth() As Date
            Get
                Return Me.dateOfBirthField
            End Get
            Set
                Me.dateOfBirthField = value
            End Set
        End Property
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radiationPassportNo() As String
            Get
                Return Me.radiationPassportNoField
            End Get
            Set
                Me.radiationPassportNoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Strings in this class are omitted when Nothing and sent as empty elements when empty.
        ''' </summary>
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
        ''' Always sent. An unset value is written as false, so it cannot be left unspecified.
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
        ''' Unlike gender and radProtArea, this has no Specified companion controlling its output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property jobClassification() As jobClassification
            Get
                Return Me.jobClassificationField
            End Get
            Set
                Me.jobClassificationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when radProtAreaSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property radProtArea() As radProtArea
            Get
                Return Me.radProtAreaField
            End Get
            Set
                Me.radProtAreaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flag paired with radProtArea. It is set on read when the element is present, and
        ''' XmlIgnore keeps it out of the XML.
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
        ''' Always written as true or false, so leaving it unset sends false.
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
        ''' The property name is spelled companyDivison, and that spelling becomes the element name.
        ''' Correcting the spelling here would change the element the service sees.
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property degree() As String
            Get
                Return Me.degreeField
            End Get
            Set
                Me.degreeField = value
            End Set
        End Property
        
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
    ''' Top-level request for creating an employee. It bundles the company, the person data and the
    ''' context data under one externalKey, and employeeCreateResponse carries a member with the
    ''' same name and type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Class employeeCreateDTO
        Inherits abstractInputDTO
        
        ''' <summary>
        ''' When Nothing, the element is omitted.
        ''' </summary>
        Private externalKeyField As String
        
        ''' <summary>
        ''' Company the new employee belongs to.
        ''' </summary>
        Private companyIdField As companyIdentifier
        
        ''' <summary>
        ''' Nested personal data. Its own Specified flags decide which optional values are sent.
        ''' </summary>
        Private personDataField As employeePersonCreateDTO
        
        ''' <summary>
        ''' Nested context data, written as a child element and omitted when Nothing.
        ''' </summary>
        Private contextDataField As employeeContextDTO
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property externalKey() As String
            Get
                Return Me.externalKeyField
            End Get
            Set
                Me.externalKeyField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property personData() As employeePersonCreateDTO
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
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous assignDosimetersInList call. As an
    ''' AsyncCompletedEventArgs, it also exposes the Error, Cancelled and UserState values passed to
    ''' its constructor.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class assignDosimetersInListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Values produced by the completed call. Result reads only slot 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend restricts creation to code in the same assembly. The base constructor stores the
        ''' exception, the cancellation flag and the caller's state object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As assignmentResponse()
            Get
                ' Throws before any value is read. If Error is set, it throws a
                ' TargetInvocationException wrapping that error; if the call was cancelled, it
                ' throws an InvalidOperationException. A completion handler should therefore check
                ' Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must hold an assignmentResponse array, otherwise the cast throws
                ' InvalidCastException. A Nothing slot passes through as Nothing.
                Return CType(Me.results(0),assignmentResponse())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous canSwitchDosimeters call, which yields a single Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class canSwitchDosimetersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Like the other Result properties, it checks for errors and cancellation before reading
        ''' slot 0.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' In Visual Basic, converting a Nothing Object to Boolean gives False. An empty
                ' slot 0 therefore reads as False and does not throw.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous createEmployeeList call, which returns one creation reply
    ''' per submitted employee.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createEmployeeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws a TargetInvocationException or InvalidOperationException on error or cancellation
        ''' before it returns the array.
        ''' </summary>
        Public ReadOnly Property Result() As employeeCreateResponse()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must contain an employeeCreateResponse array, otherwise the cast fails.
                Return CType(Me.results(0),employeeCreateResponse())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous createSingleEmployee call. It returns one creation reply
    ''' rather than an array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createSingleEmployeeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As employeeCreateResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast requires slot 0 to be an employeeCreateResponse or Nothing.
                Return CType(Me.results(0),employeeCreateResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous deleteCompanyBillingAddress call. Its Result type is the
    ''' shared companyAddressUpdateResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deleteCompanyBillingAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Runs the same error and cancellation check as the other completion classes before
        ''' casting slot 0.
        ''' </summary>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous deleteCompanyResultAddress call. It has the same shape
    ''' and Result type as the billing variant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deleteCompanyResultAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on a failed or cancelled call, and otherwise returns slot 0 as a
        ''' companyAddressUpdateResponse.
        ''' </summary>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous deleteCompanyShippingAddress call, the third completion
    ''' class returning companyAddressUpdateResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deleteCompanyShippingAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Performs the error and cancellation check first, so a failed delete never returns a
        ''' partial value.
        ''' </summary>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result holder for the asynchronous deleteEmployee call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deleteEmployeeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws on error or cancellation before reading slot 0.
        ''' </summary>
        Public ReadOnly Property Result() As employeeDeleteResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must hold an employeeDeleteResponse or Nothing, otherwise the cast throws
                ' InvalidCastException.
                Return CType(Me.results(0),employeeDeleteResponse)
            End Get
        End Property
    End Class
End Namespace
