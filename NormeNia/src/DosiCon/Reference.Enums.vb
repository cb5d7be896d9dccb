Option Strict Off
Option Explicit On

Namespace DosiCon
    
    ''' <summary>
    ''' The service sends and reads these values by member name; the local database keeps their
    ''' numbers (declaration order from 0), so members are only ever added at the end.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum gender
        
        '''<remarks/>
        MALE
        
        '''<remarks/>
        FEMALE
        
        '''<remarks/>
        DIVERS
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum radProtArea
        
        '''<remarks/>
        A
        
        '''<remarks/>
        B
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum monitoringReason
        
        '''<remarks/>
        XRAY
        
        '''<remarks/>
        RAD_PROT
        
        '''<remarks/>
        BOTH
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum responseResult
        
        '''<remarks/>
        SUCCESS
        
        '''<remarks/>
        [ERROR]
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum addressType
        
        '''<remarks/>
        STREET
        
        '''<remarks/>
        POBOX
        
        '''<remarks/>
        POSTALCODE
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum companyClassification
        
        '''<remarks/>
        K11
        
        '''<remarks/>
        K12
        
        '''<remarks/>
        K13
        
        '''<remarks/>
        K14
        
        '''<remarks/>
        K15
        
        '''<remarks/>
        K16
        
        '''<remarks/>
        K21
        
        '''<remarks/>
        K22
        
        '''<remarks/>
        K23
        
        '''<remarks/>
        K24
        
        '''<remarks/>
        K25
        
        '''<remarks/>
        K26
        
        '''<remarks/>
        K27
        
        '''<remarks/>
        K28
        
        '''<remarks/>
        K29
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum country
        
        '''<remarks/>
        DE
        
        '''<remarks/>
        AT
        
        '''<remarks/>
        BE
        
        '''<remarks/>
        CH
        
        '''<remarks/>
        CZ
        
        '''<remarks/>
        DK
        
        '''<remarks/>
        FR
        
        '''<remarks/>
        LU
        
        '''<remarks/>
        NL
        
        '''<remarks/>
        PL
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum dosimeterFunction
        
        '''<remarks/>
        WHOLE_BODY_TOP
        
        '''<remarks/>
        WHOLE_BODY_BOTTOM
        
        '''<remarks/>
        PART_BODY_HEAD
        
        '''<remarks/>
        PART_BODY_HAND
        
        '''<remarks/>
        PART_BODY_HAND_RSO
        
        '''<remarks/>
        PART_BODY_FOOT
        
        '''<remarks/>
        UNDEFINED
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum dosimeterState
        
        '''<remarks/>
        AVAILABLE
        
        '''<remarks/>
        ASSIGNED
        
        '''<remarks/>
        RETURNED
        
        '''<remarks/>
        LOST
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum dosimeterType
        
        '''<remarks/>
        UNDEFINED
        
        '''<remarks/>
        WHOLE_BODY
        
        '''<remarks/>
        PART_BODY
        
        '''<remarks/>
        NEUTRON
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum jobClassification
        
        '''<remarks/>
        K11
        
        '''<remarks/>
        K12
        
        '''<remarks/>
        K13
        
        '''<remarks/>
        K14
        
        '''<remarks/>
        K15
        
        '''<remarks/>
        K16
        
        '''<remarks/>
        K19
        
        '''<remarks/>
        K21
        
        '''<remarks/>
        K22
        
        '''<remarks/>
        K23
        
        '''<remarks/>
        K24
        
        '''<remarks/>
        K25
        
        '''<remarks/>
        K26
        
        '''<remarks/>
        K27
        
        '''<remarks/>
        K31
        
        '''<remarks/>
        K32
        
        '''<remarks/>
        K33
        
        '''<remarks/>
        K34
        
        '''<remarks/>
        K35
        
        '''<remarks/>
        K41
        
        '''<remarks/>
        K51
        
        '''<remarks/>
        K52
        
        '''<remarks/>
        K61
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum measurementCategory
        
        '''<remarks/>
        HP10
        
        '''<remarks/>
        HP007
        
        '''<remarks/>
        HP3
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum measurementRemark
        
        '''<remarks/>
        DOSIMETER_DAMAGED
        
        '''<remarks/>
        DOSIMETER_CONTAMINATED
        
        '''<remarks/>
        DOSE_ESTIMATED
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum radiationCodeE
        
        '''<remarks/>
        K1
        
        '''<remarks/>
        K2
        
        '''<remarks/>
        K3
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum radiationCodeN
        
        '''<remarks/>
        K10
        
        '''<remarks/>
        K20
        
        '''<remarks/>
        K30
        
        '''<remarks/>
        K40
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum radiationCodeX
        
        '''<remarks/>
        K1
        
        '''<remarks/>
        K2
        
        '''<remarks/>
        K3
        
        '''<remarks/>
        K4
        
        '''<remarks/>
        K5
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum resultCode
        
        '''<remarks/>
        SUCCESS
        
        '''<remarks/>
        [ERROR]
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum severity
        
        '''<remarks/>
        INFO
        
        '''<remarks/>
        WARNING
        
        '''<remarks/>
        [ERROR]
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum wearingPeriodType
        
        '''<remarks/>
        ONE_MONTH_FROM_1_OF_MONTH
        
        '''<remarks/>
        ONE_MONTH_FROM_15_OF_MONTH
        
        '''<remarks/>
        TWO_MONTHS
        
        '''<remarks/>
        THREE_MONTHS
        
        '''<remarks/>
        SIX_MONTHS
        
        '''<remarks/>
        TWELVE_MONTHS_FROM_JANUARY
        
        '''<remarks/>
        TWELVE_MONTHS_FROM_MAY
        
        '''<remarks/>
        UNDEFINED
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum AddressResponseMessageCode
        
        '''<remarks/>
        UNKNOWN_COMPANY
        
        '''<remarks/>
        INVALID_ADDRESS
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum ArticleResponseMessageCode
        
        '''<remarks/>
        UNKNOWN_COMPANY
        
        '''<remarks/>
        UNKNOWN_ARTICLE
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum AssignmentResponseMessageCode
        
        '''<remarks/>
        UNKNOWN_DOSIMETER
        
        '''<remarks/>
        UNKNOWN_EMPLOYEE
        
        '''<remarks/>
        DOSIMETER_ALREADY_ASSIGNED
        
        '''<remarks/>
        INVALID_WEARING_PERIOD
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum CompanyResponseMessageCode
        
        '''<remarks/>
        UNKNOWN_COMPANY
        
        '''<remarks/>
        INVALID_DATA
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum DosimeterOrderResponseMessageCode
        
        '''<remarks/>
        UNKNOWN_COMPANY
        
        '''<remarks/>
        UNKNOWN_ORDER
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://impl.facade.gksst.creados.com/")>  _
    Public Enum EmployeeResponseMessageCode
        
        '''<remarks/>
        UNKNOWN_EMPLOYEE
        
        '''<remarks/>
        UNKNOWN_COMPANY
        
        '''<remarks/>
        MISSING_LAST_NAME
        
        '''<remarks/>
        MISSING_FIRST_NAME
        
        '''<remarks/>
        MISSING_DATE_OF_BIRTH
        
        '''<remarks/>
        INVALID_DATE_OF_BIRTH
        
        '''<remarks/>
        MISSING_GENDER
        
        '''<remarks/>
        INVALID_CITIZENSHIP
        
        '''<remarks/>
        INVALID_JOB_CLASSIFICATION
        
        '''<remarks/>
        INVALID_RADIATION_CODE
        
        '''<remarks/>
        INVALID_NUCLIDE
        
        '''<remarks/>
        EMPLOYEE_NOT_DELETABLE
        
        '''<remarks/>
        DUPLICATE_EMPLOYEE
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub assignDosimetersInListCompletedEventHandler(ByVal sender As Object, ByVal e As assignDosimetersInListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub canSwitchDosimetersCompletedEventHandler(ByVal sender As Object, ByVal e As canSwitchDosimetersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub createEmployeeListCompletedEventHandler(ByVal sender As Object, ByVal e As createEmployeeListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub createSingleEmployeeCompletedEventHandler(ByVal sender As Object, ByVal e As createSingleEmployeeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub deleteCompanyBillingAddressCompletedEventHandler(ByVal sender As Object, ByVal e As deleteCompanyBillingAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub deleteCompanyResultAddressCompletedEventHandler(ByVal sender As Object, ByVal e As deleteCompanyResultAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub deleteCompanyShippingAddressCompletedEventHandler(ByVal sender As Object, ByVal e As deleteCompanyShippingAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub deleteEmployeeCompletedEventHandler(ByVal sender As Object, ByVal e As deleteEmployeeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getAvailabeCompanyListCompletedEventHandler(ByVal sender As Object, ByVal e As getAvailabeCompanyListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAvailabeCompanyListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the values of one completed getAvailabeCompanyList call; Result reads only element
        ''' 0 and ignores any others. A handler of getAvailabeCompanyListCompletedEventHandler
        ''' receives an instance of this class as e, together with the sender.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code inside this assembly can create these args; a handler only reads
        ''' them. exception, cancelled and userState go to the base class, and results stays in this
        ''' class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class exposes the three values as Error, Cancelled and UserState. UserState
            ' lets a caller that started several calls at once tell which one has just completed.
            MyBase.New(exception, cancelled, userState)
            ' Keeps a reference to the caller's array, not a copy. Result therefore returns
            ' whatever element 0 of that array holds at the moment Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyDTO()
            Get
                ' Runs before any cast. If exception is set, it throws TargetInvocationException
                ' with that exception as InnerException. If exception is Nothing and cancelled is
                ' True, it throws InvalidOperationException. Only when exception is Nothing and
                ' cancelled is False does the getter go on to read results.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of companyDTO. For example, an element holding an
                ' array of three companyDTO gives a Result of length 3. A Nothing element gives
                ' Nothing. An element of another type throws InvalidCastException. An empty or
                ' Nothing results array throws when it is indexed.
                Return CType(Me.results(0),companyDTO())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getAvailableArticleListCompletedEventHandler(ByVal sender As Object, ByVal e As getAvailableArticleListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAvailableArticleListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the company-list args: a results array for getAvailableArticleList, of
        ''' which Result reads only index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Receives the results of the call, its failure or Nothing, whether it was cancelled, and
        ''' the state object given when the call was started.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing here checks the array. A Nothing or empty array only shows up as an
            ' exception when Result indexes it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As availableArticleDTO()
            Get
                ' On a failed call every read of Result throws again. A handler that tests e.Error
                ' and e.Cancelled first can skip Result instead of catching around it.
                Me.RaiseExceptionIfNecessary
                ' Array of availableArticleDTO. Nothing in element 0 comes back as Nothing, not as
                ' an empty array, so a loop over Result has to allow for it.
                Return CType(Me.results(0),availableArticleDTO())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getAvailableDosimeterListCompletedEventHandler(ByVal sender As Object, ByVal e As getAvailableDosimeterListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAvailableDosimeterListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getAvailableDosimeterList. The by-company variant below returns the same
        ''' Result type.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The four arguments map one to one onto the state of AsyncCompletedEventArgs plus the
        ''' private results field.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored as given. A Nothing array is accepted here and fails only when Result reads
            ' it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As availableDosimeterList
            Get
                ' Error is checked before Cancelled. With both an exception and cancelled True,
                ' the read throws TargetInvocationException, not InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' A single availableDosimeterList, cast from Object. A mismatching type in element
                ' 0 throws InvalidCastException when Result is read, not when the args are built.
                Return CType(Me.results(0),availableDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getAvailableDosimeterListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getAvailableDosimeterListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAvailableDosimeterListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getAvailableDosimeterListByCompany, with the same Result type as
        ''' getAvailableDosimeterListCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The two dosimeter-list args classes share no base class except AsyncCompletedEventArgs.
        ''' An instance of one therefore cannot be cast to the other, even though their Result types
        ''' match.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only this constructor writes results, and the class has no setter for it, so the
            ' array reference is fixed from here on.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As availableDosimeterList
            Get
                ' A cancelled call throws InvalidOperationException here even when results(0)
                ' holds a list.
                Me.RaiseExceptionIfNecessary
                ' Returns the same availableDosimeterList type as the unfiltered call, so code
                ' that processes that list can take the Result of either args class.
                Return CType(Me.results(0),availableDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getCitizenshipListCompletedEventHandler(ByVal sender As Object, ByVal e As getCitizenshipListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCitizenshipListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getCitizenshipList. Result is an array of citizenshipDTO held as one Object
        ''' in element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' MyBase.New has to be the first statement, because VB requires a base-constructor call to
        ''' come first.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only index 0 of this array is read by Result. Any further elements are kept but
            ' never used by this class.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As citizenshipDTO()
            Get
                ' A Protected member of AsyncCompletedEventArgs, reachable through Me because this
                ' class inherits it.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to citizenshipDTO(). Nothing stays Nothing, so a caller that
                ' loops over Result has to check for Nothing first.
                Return CType(Me.results(0),citizenshipDTO())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getCurrentOrderedArticlesCompletedEventHandler(ByVal sender As Object, ByVal e As getCurrentOrderedArticlesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCurrentOrderedArticlesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getCurrentOrderedArticles, with a single slot that Result reads as
        ''' orderedArticleList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The code that completes the call supplies this array. The class does not check its
        ''' length, so a zero-length array fails only when Result reads index 0.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As orderedArticleList
            Get
                ' Nothing is cached. Each read repeats both the Error and Cancelled checks and the
                ' cast, so repeated reads of Result cost the same each time.
                Me.RaiseExceptionIfNecessary
                ' Returns an orderedArticleList. For a Nothing in results(0) the caller gets
                ' Nothing and no exception.
                Return CType(Me.results(0),orderedArticleList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getCurrentOrderedDosimeterCompletedEventHandler(ByVal sender As Object, ByVal e As getCurrentOrderedDosimeterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCurrentOrderedDosimeterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getCurrentOrderedDosimeter, read as dosimeterOrderList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The userState passed here is the object the caller gave when starting the call. It goes
        ''' on unchanged to the base class and comes back as e.UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As dosimeterOrderList
            Get
                ' Placed before the cast, so a failed or cancelled call raises its exception
                ' instead of returning something from results.
                Me.RaiseExceptionIfNecessary
                ' A single dosimeterOrderList, not an array. An element 0 of any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),dosimeterOrderList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getDeletableEmployeeListCompletedEventHandler(ByVal sender As Object, ByVal e As getDeletableEmployeeListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getDeletableEmployeeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getDeletableEmployeeList, read as employeeIdentifierList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor: handlers get the instance through the
        ''' getDeletableEmployeeListCompletedEventHandler delegate and cannot create one from
        ''' another assembly.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference for the later Result read. No element is examined at this
            ' point.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeIdentifierList
            Get
                ' Throws TargetInvocationException on failure, with the call's own exception in
                ' InnerException. The same exception can be read without any throw from e.Error.
                Me.RaiseExceptionIfNecessary
                ' Returns an employeeIdentifierList, the same type that the by-company variant
                ' returns.
                Return CType(Me.results(0),employeeIdentifierList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getDeletableEmployeeListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getDeletableEmployeeListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getDeletableEmployeeListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getDeletableEmployeeListByCompany. The Result type matches
        ''' getDeletableEmployeeListCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Has the same four-argument shape as every args class in this file, so the code
        ''' completing a call passes results, exception, cancelled and userState in the same order
        ''' each time.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeIdentifierList
            Get
                ' A cancelled call never reaches the cast. Instead of Nothing, the read throws
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' Casts to employeeIdentifierList. The same Nothing and InvalidCastException cases
                ' hold as for the unfiltered variant.
                Return CType(Me.results(0),employeeIdentifierList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getDosimeterDataCompletedEventHandler(ByVal sender As Object, ByVal e As getDosimeterDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getDosimeterDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getDosimeterData. Result is one availableDosimeterDTO, not a list.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' exception is Nothing for a call that succeeded. Result can return a value only in that
        ''' case and only with cancelled False.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Held privately. The args expose results only through Result, with its checks.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As availableDosimeterDTO
            Get
                ' These exceptions come out of the Result getter, so a handler that reads e.Result
                ' outside a Try block lets them escape the handler.
                Me.RaiseExceptionIfNecessary
                ' A single availableDosimeterDTO, while the list calls above return
                ' availableDosimeterList. An element 0 of the list type would throw
                ' InvalidCastException here.
                Return CType(Me.results(0),availableDosimeterDTO)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getDosimeterStateListCompletedEventHandler(ByVal sender As Object, ByVal e As getDosimeterStateListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getDosimeterStateListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getDosimeterStateList. Result is an array of dosimeterStateResponseMessage.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' results comes first and is the only argument this class keeps itself. The other three
        ''' are held by the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As dosimeterStateResponseMessage()
            Get
                ' AsyncCompletedEventArgs has no setters for Error and Cancelled, so this check
                ' gives the same outcome on every read of the same instance.
                Me.RaiseExceptionIfNecessary
                ' An array of dosimeterStateResponseMessage. The single-state call further down
                ' returns one such message instead.
                Return CType(Me.results(0),dosimeterStateResponseMessage())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getEmployeeListCompletedEventHandler(ByVal sender As Object, ByVal e As getEmployeeListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getEmployeeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getEmployeeList, read as employeeList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Builds the args for one completed getEmployeeList call. Nothing in the class can be
        ''' reset, so each completion needs a new instance.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' results may be Nothing here. That case shows up as NullReferenceException only when
            ' Result indexes it, after the Error and Cancelled checks have passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeList
            Get
                ' The checks come before the index. A failed call with a Nothing results array
                ' therefore throws TargetInvocationException, not NullReferenceException.
                Me.RaiseExceptionIfNecessary
                ' employeeList is also the Result type of getEmployeeListByCompany,
                ' getModifiedEmployeeList and getModifiedEmployeeListByCompany.
                Return CType(Me.results(0),employeeList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getEmployeeListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getEmployeeListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getEmployeeListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getEmployeeListByCompany, with the same Result type as
        ''' getEmployeeListCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Takes the same arguments as the unfiltered employee-list args. Only the class name, and
        ''' so the delegate type, tells the two completions apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeList
            Get
                ' After a successful, uncancelled call the getter goes on to the cast. Otherwise
                ' the exception leaves the getter.
                Me.RaiseExceptionIfNecessary
                ' Casts to employeeList, so code written for employeeList can take the Result of
                ' either employee-list args class.
                Return CType(Me.results(0),employeeList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getEnvironmentCompletedEventHandler(ByVal sender As Object, ByVal e As getEnvironmentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getEnvironmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getEnvironment. Result is a String.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Keeps a string result as an Object in element 0 of results until Result casts it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the reference. Strings themselves cannot change, so Result returns something
            ' different only if element 0 is replaced.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A failed getEnvironment call throws here instead of returning an empty string.
                Me.RaiseExceptionIfNecessary
                ' Converts Object to String. Nothing stays Nothing, so String.IsNullOrEmpty covers
                ' both a missing value and an empty one.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getModifiedAvailableDosimeterListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getModifiedAvailableDosimeterListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getModifiedAvailableDosimeterListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getModifiedAvailableDosimeterListByCompany, read as
        ''' modifiedAvailableDosimeterList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Its Result type differs from the plain available-dosimeter args, which return
        ''' availableDosimeterList.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As modifiedAvailableDosimeterList
            Get
                ' Same order of checks as the other args classes: Error first, then Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns a single modifiedAvailableDosimeterList object. Nothing in element 0
                ' comes back as Nothing.
                Return CType(Me.results(0),modifiedAvailableDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getModifiedCompanyListCompletedEventHandler(ByVal sender As Object, ByVal e As getModifiedCompanyListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getModifiedCompanyListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getModifiedCompanyList. Result has the same companyDTO() type as
        ''' getAvailabeCompanyListCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The args classes for the two company-list calls differ only in name, so the delegate
        ''' type ties a handler to one of them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyDTO()
            Get
                ' Throws on Error or Cancelled before any element of results is touched.
                Me.RaiseExceptionIfNecessary
                ' An array of companyDTO, so code that takes companyDTO() can handle the Result of
                ' either company-list call.
                Return CType(Me.results(0),companyDTO())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getModifiedEmployeeListCompletedEventHandler(ByVal sender As Object, ByVal e As getModifiedEmployeeListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getModifiedEmployeeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getModifiedEmployeeList, read as employeeList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Passes the last three arguments on in the order the base constructor takes them:
        ''' exception, cancelled, userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeList
            Get
                ' On a failed call, a handler that reads Result more than once gets a new
                ' exception object each time, because the getter throws afresh.
                Me.RaiseExceptionIfNecessary
                ' employeeList again: the modified and the full employee lists share this type.
                Return CType(Me.results(0),employeeList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getModifiedEmployeeListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getModifiedEmployeeListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getModifiedEmployeeListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getModifiedEmployeeListByCompany, read as employeeList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The fourth args class whose Result is employeeList. Each has its own constructor and
        ''' shares no code beyond the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeList
            Get
                ' With exception Nothing and cancelled False this call returns without doing
                ' anything.
                Me.RaiseExceptionIfNecessary
                ' Casts to employeeList. Nothing in element 0 is returned as Nothing.
                Return CType(Me.results(0),employeeList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getModifiedShippedDosimeterCompletedEventHandler(ByVal sender As Object, ByVal e As getModifiedShippedDosimeterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getModifiedShippedDosimeterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getModifiedShippedDosimeter. Result is a shippedDosimeterList, the same type
        ''' as the three shipped-dosimeter list calls return.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' exception carries the failure for the base class, and Error returns it unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As shippedDosimeterList
            Get
                ' Reaches the cast only after a successful, uncancelled call.
                Me.RaiseExceptionIfNecessary
                ' shippedDosimeterList is shared with getModifiedShippedDosimeterListByCompany,
                ' getShippedDosimeterList and getShippedDosimeterListByCompany.
                Return CType(Me.results(0),shippedDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getModifiedShippedDosimeterListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getModifiedShippedDosimeterListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getModifiedShippedDosimeterListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getModifiedShippedDosimeterListByCompany, read as shippedDosimeterList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built once per completion. The results array must hold the list in element 0 for Result
        ''' to find it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As shippedDosimeterList
            Get
                ' A Protected base method that returns no value. It either throws or returns, and
                ' the getter continues only in the second case.
                Me.RaiseExceptionIfNecessary
                ' Casts to shippedDosimeterList. A value of any other type in element 0 throws
                ' InvalidCastException.
                Return CType(Me.results(0),shippedDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getNuclideListCompletedEventHandler(ByVal sender As Object, ByVal e As getNuclideListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getNuclideListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getNuclideList. Result is an array of nuclideDTO.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' cancelled True marks the call as cancelled. Result then throws InvalidOperationException
        ''' whatever results holds, unless an exception is also set.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' results is kept even for a failed call, but Result never reads it in that case.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As nuclideDTO()
            Get
                ' Guards against failed and cancelled calls before element 0 is read.
                Me.RaiseExceptionIfNecessary
                ' An array of nuclideDTO. Nothing comes back as Nothing and an empty array as an
                ' empty array, so the two cases stay distinguishable.
                Return CType(Me.results(0),nuclideDTO())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getResultListCompletedEventHandler(ByVal sender As Object, ByVal e As getResultListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResultListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getResultList, read as measurementResultList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The args for getResultList and getResultListByCompany share a Result type but are
        ''' separate classes with no common base except AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As measurementResultList
            Get
                ' For a failed call this throws TargetInvocationException. Its Message is the
                ' library's generic text, and the real cause is in InnerException.
                Me.RaiseExceptionIfNecessary
                ' A single measurementResultList. Throws InvalidCastException if element 0 holds
                ' another type.
                Return CType(Me.results(0),measurementResultList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getResultListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getResultListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getResultListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getResultListByCompany, read as measurementResultList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState comes back through e.UserState. Nothing in this class reads it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As measurementResultList
            Get
                ' Checks before the read, as every args class in this file does.
                Me.RaiseExceptionIfNecessary
                ' A measurementResultList, the same type as the unfiltered result list.
                Return CType(Me.results(0),measurementResultList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getShippedDosimeterListCompletedEventHandler(ByVal sender As Object, ByVal e As getShippedDosimeterListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getShippedDosimeterListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getShippedDosimeterList, read as shippedDosimeterList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The arguments go straight through, and none is checked here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As shippedDosimeterList
            Get
                ' A cancelled call throws InvalidOperationException with the library's generic
                ' message.
                Me.RaiseExceptionIfNecessary
                ' Casts to shippedDosimeterList. Nothing passes through as Nothing.
                Return CType(Me.results(0),shippedDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getShippedDosimeterListByCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As getShippedDosimeterListByCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getShippedDosimeterListByCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getShippedDosimeterListByCompany. Result is a shippedDosimeterList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The fourth args class with a shippedDosimeterList Result. All four take their arguments
        ''' in the same order.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As shippedDosimeterList
            Get
                ' A handler that checks e.Error IsNot Nothing and e.Cancelled first can read
                ' Result without a Try block.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as shippedDosimeterList.
                Return CType(Me.results(0),shippedDosimeterList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getShippedOrderListCompletedEventHandler(ByVal sender As Object, ByVal e As getShippedOrderListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getShippedOrderListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getShippedOrderList, read as shippedOrderList.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Sets the base state first, then stores results. The base values cannot change after
        ''' this.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As shippedOrderList
            Get
                ' A failed call returns no value at all, not even Nothing.
                Me.RaiseExceptionIfNecessary
                ' Casts to shippedOrderList, a type that no other args class in this file returns.
                Return CType(Me.results(0),shippedOrderList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getSingleCompanyDataCompletedEventHandler(ByVal sender As Object, ByVal e As getSingleCompanyDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSingleCompanyDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getSingleCompanyData. Result is one companyDTO.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same shape as the company-list args, but here the value in results(0) has to be a single
        ''' companyDTO.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyDTO
            Get
                ' Throws on failure or cancellation before the cast.
                Me.RaiseExceptionIfNecessary
                ' A single companyDTO, not the companyDTO() of the two company-list calls. An
                ' array in element 0 would throw InvalidCastException.
                Return CType(Me.results(0),companyDTO)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getSingleDosimeterStateCompletedEventHandler(ByVal sender As Object, ByVal e As getSingleDosimeterStateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSingleDosimeterStateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getSingleDosimeterState. Result is one dosimeterStateResponseMessage.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Counterpart of the state-list args, which hold an array of the same message type.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As dosimeterStateResponseMessage
            Get
                ' Same guard as in the state-list args.
                Me.RaiseExceptionIfNecessary
                ' One dosimeterStateResponseMessage. An array of them in element 0 would throw
                ' InvalidCastException.
                Return CType(Me.results(0),dosimeterStateResponseMessage)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getSingleEmployeeDataCompletedEventHandler(ByVal sender As Object, ByVal e As getSingleEmployeeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSingleEmployeeDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getSingleEmployeeData. Result is one employeeDTO.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Each completion of getSingleEmployeeData gets its own instance.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeDTO
            Get
                ' Throws before the cast, so a failed lookup never comes back as Nothing.
                Me.RaiseExceptionIfNecessary
                ' An employeeDTO, not an employeeList. Nothing in element 0 comes back as Nothing.
                Return CType(Me.results(0),employeeDTO)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub getVersionCompletedEventHandler(ByVal sender As Object, ByVal e As getVersionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of getVersion. Result is a String.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built like the getEnvironment args, whose Result is also a String.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A failed getVersion call throws here instead of returning blank version text.
                Me.RaiseExceptionIfNecessary
                ' Converts Object to String. Nothing stays Nothing, and a String in element 0 is
                ' returned as it is.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub isEmployeeDeletableCompletedEventHandler(ByVal sender As Object, ByVal e As isEmployeeDeletableCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class isEmployeeDeletableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of isEmployeeDeletable. Result is a Boolean held boxed in element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' results(0) holds the Boolean as an Object until Result unboxes it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' On failure this throws, so a False from Result never signals a failed call.
                Me.RaiseExceptionIfNecessary
                ' CType of a Nothing element to Boolean gives False. A False Result can therefore
                ' also mean that results(0) held no value.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub isServerRunnningCompletedEventHandler(ByVal sender As Object, ByVal e As isServerRunnningCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class isServerRunnningCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of isServerRunnning. Result is a Boolean.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' When exception is set the call has failed, and Result then throws instead of returning
        ''' False.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' A handler that reads e.Error first can tell a failed check apart from a False
                ' answer.
                Me.RaiseExceptionIfNecessary
                ' Same Boolean conversion as for isEmployeeDeletable: a Nothing element becomes
                ' False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub markDosimetersInListAsLostCompletedEventHandler(ByVal sender As Object, ByVal e As markDosimetersInListAsLostCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class markDosimetersInListAsLostCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of markDosimetersInListAsLost. Result is an array of markAsLostResponseMessage.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array in results(0) holds the call's response messages as a single object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As markAsLostResponseMessage()
            Get
                ' Throws on a failed or cancelled call, so no response array can be read then.
                Me.RaiseExceptionIfNecessary
                ' An array of markAsLostResponseMessage. Nothing stays Nothing.
                Return CType(Me.results(0),markAsLostResponseMessage())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateCompanyBillingAddressCompletedEventHandler(ByVal sender As Object, ByVal e As updateCompanyBillingAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateCompanyBillingAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateCompanyBillingAddress. Result is a companyAddressUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' companyAddressUpdateResponse is also the Result type of the main, result and shipping
        ''' address updates, each of which has its own args class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                ' Throws instead of returning a response for a failed or cancelled update.
                Me.RaiseExceptionIfNecessary
                ' A single companyAddressUpdateResponse. Another type in element 0 throws
                ' InvalidCastException.
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateCompanyDataCompletedEventHandler(ByVal sender As Object, ByVal e As updateCompanyDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateCompanyDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateCompanyData. Result is a companyUpdateResponse, not the address
        ''' response type.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same argument order as the other args classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyUpdateResponse
            Get
                ' A cancelled call throws InvalidOperationException, and the update result cannot
                ' be read here then.
                Me.RaiseExceptionIfNecessary
                ' Returns a companyUpdateResponse, which no other args class in this file returns.
                Return CType(Me.results(0),companyUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateCompanyMainAddressCompletedEventHandler(ByVal sender As Object, ByVal e As updateCompanyMainAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateCompanyMainAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateCompanyMainAddress, read as companyAddressUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The second of four address-update args classes that share companyAddressUpdateResponse.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                ' Throws on failure. e.Error gives the same exception without the
                ' TargetInvocationException wrapper.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to companyAddressUpdateResponse.
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateCompanyResultAddressCompletedEventHandler(ByVal sender As Object, ByVal e As updateCompanyResultAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateCompanyResultAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateCompanyResultAddress, read as companyAddressUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The third address-update args class; its constructor matches the other three.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                ' Same check as the others: Error first, then Cancelled.
                Me.RaiseExceptionIfNecessary
                ' A companyAddressUpdateResponse. Nothing passes through as Nothing.
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateCompanyShippingAddressCompletedEventHandler(ByVal sender As Object, ByVal e As updateCompanyShippingAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateCompanyShippingAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateCompanyShippingAddress, read as companyAddressUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The last of the four address-update args classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As companyAddressUpdateResponse
            Get
                ' Throws for failed or cancelled calls.
                Me.RaiseExceptionIfNecessary
                ' A companyAddressUpdateResponse, as for the billing, main and result addresses.
                Return CType(Me.results(0),companyAddressUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateDosimeterOrderDataCompletedEventHandler(ByVal sender As Object, ByVal e As updateDosimeterOrderDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateDosimeterOrderDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateDosimeterOrderData. Result is a dosimeterOrderUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' exception, cancelled and userState end up in the base class; only results is kept here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As dosimeterOrderUpdateResponse
            Get
                ' Throws on failure or cancellation.
                Me.RaiseExceptionIfNecessary
                ' A single dosimeterOrderUpdateResponse. Any other type in element 0 throws
                ' InvalidCastException.
                Return CType(Me.results(0),dosimeterOrderUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateEmployeeListCompletedEventHandler(ByVal sender As Object, ByVal e As updateEmployeeListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateEmployeeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateEmployeeList. Result is an array of employeeUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The list counterpart of updateSingleEmployeeData, which returns one
        ''' employeeUpdateResponse.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeUpdateResponse()
            Get
                ' Throws on failure, so a failed call returns no partial array.
                Me.RaiseExceptionIfNecessary
                ' An array of employeeUpdateResponse. A single response in element 0 throws
                ' InvalidCastException.
                Return CType(Me.results(0),employeeUpdateResponse())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateOrderedArticleDataCompletedEventHandler(ByVal sender As Object, ByVal e As updateOrderedArticleDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateOrderedArticleDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateOrderedArticleData. Result is an articleUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Takes the same four arguments as every args class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As articleUpdateResponse
            Get
                ' Throws on failure or cancellation.
                Me.RaiseExceptionIfNecessary
                ' A single articleUpdateResponse. Nothing stays Nothing.
                Return CType(Me.results(0),articleUpdateResponse)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub updateSingleEmployeeDataCompletedEventHandler(ByVal sender As Object, ByVal e As updateSingleEmployeeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class updateSingleEmployeeDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results of updateSingleEmployeeData. Result is one employeeUpdateResponse.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The list update returns an array of the same type, while this args class holds one
        ''' response.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As employeeUpdateResponse
            Get
                ' Error is checked before Cancelled, as in every args class above.
                Me.RaiseExceptionIfNecessary
                ' A single employeeUpdateResponse. An array of them in element 0 throws
                ' InvalidCastException.
                Return CType(Me.results(0),employeeUpdateResponse)
            End Get
        End Property
    End Class
End Namespace
