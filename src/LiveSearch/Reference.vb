' Defines XML-serializable request and reply types and a SOAP client proxy for a remote search
' service. A caller fills a SearchRequest with query text, culture, an optional Location and an
' array of SourceRequest entries, then passes it to MSNSearchService.Search. Search sends it as a
' document/literal SOAP call to Url and deserializes the reply into a SearchResponse, whose
' SourceResponse entries carry paging figures and Result items with title, phone, Address and
' Location. Every class is a property bag over private fields, and all share one XML namespace
' that must match the service schema for elements to bind.
Option Strict Off
Option Explicit On

Namespace LiveSearch
    
    ''' <summary>
    ''' Top-level argument of Search. XmlType puts its elements in the service namespace,
    ''' DesignerCategory("code") makes the IDE open it as code rather than in a component designer,
    ''' and DebuggerStepThrough makes the debugger step over these accessors; the same three
    ''' attributes recur on the classes below.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SearchRequest
        
        ''' <summary>
        ''' Nothing checks this before sending, so an unset value stays Nothing and the serializer
        ''' simply leaves the AppID element out.
        ''' </summary>
        Private appIDField As String
        
        Private queryField As String
        
        ''' <summary>
        ''' Kept as plain text, not a System.Globalization.CultureInfo, so nothing here parses or
        ''' validates its format.
        ''' </summary>
        Private cultureInfoField As String
        
        ''' <summary>
        ''' Moderate and None are the only members of their enums and so have value 0, matching an
        ''' uninitialized field; with no DefaultValue attribute these two are written on every
        ''' request.
        ''' </summary>
        Private safeSearchField As SafeSearchOptions = SafeSearchOptions.Moderate
        
        Private flagsField As SearchFlags = SearchFlags.None
        
        Private locationField As Location
        
        ''' <summary>
        ''' Each SourceRequest asks one source for a block of results; Nothing omits the whole
        ''' Requests element.
        ''' </summary>
        Private requestsField() As SourceRequest
        
        Public Property AppID() As String
            Get
                Return Me.appIDField
            End Get
            Set
                Me.appIDField = value
            End Set
        End Property
        
        Public Property Query() As String
            Get
                Return Me.queryField
            End Get
            Set
                Me.queryField = value
            End Set
        End Property
        
        Public Property CultureInfo() As String
            Get
                Return Me.cultureInfoField
            End Get
            Set
                Me.cultureInfoField = value
            End Set
        End Property
        
        Public Property SafeSearch() As SafeSearchOptions
            Get
                Return Me.safeSearchField
            End Get
            Set
                Me.safeSearchField = value
            End Set
        End Property
        
        Public Property Flags() As SearchFlags
            Get
                Return Me.flagsField
            End Get
            Set
                Me.flagsField = value
            End Set
        End Property
        
        Public Property Location() As Location
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With IsNullable false, a Nothing entry in the array is skipped rather than written as a
        ''' nil element, so {webRequest, Nothing} sends a single SourceRequest.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Requests() As SourceRequest()
            Get
                Return Me.requestsField
            End Get
            Set
                Me.requestsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Image details for a result. Each of the six Integer measures pairs with a Specified flag,
    ''' the XmlSerializer convention for optional value-type elements.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Image
        
        Private imageURLField As String
        
        Private imageWidthField As Integer
        
        ''' <summary>
        ''' When False the serializer omits ImageWidth even if it is nonzero; on deserialization it
        ''' becomes True only if the element was present, which separates a real width of 0 from a
        ''' missing one.
        ''' </summary>
        Private imageWidthFieldSpecified As Boolean
        
        Private imageHeightField As Integer
        
        Private imageHeightFieldSpecified As Boolean
        
        ''' <summary>
        ''' An Integer tops out at 2,147,483,647, so a larger number in a reply makes
        ''' deserialization fail instead of wrapping.
        ''' </summary>
        Private imageFileSizeField As Integer
        
        Private imageFileSizeFieldSpecified As Boolean
        
        Private thumbnailURLField As String
        
        ''' <summary>
        ''' The thumbnail numbers follow the same value/Specified pairing as the image numbers
        ''' above.
        ''' </summary>
        Private thumbnailWidthField As Integer
        
        Private thumbnailWidthFieldSpecified As Boolean
        
        Private thumbnailHeightField As Integer
        
        Private thumbnailHeightFieldSpecified As Boolean
        
        Private thumbnailFileSizeField As Integer
        
        Private thumbnailFileSizeFieldSpecified As Boolean
        
        Public Property ImageURL() As String
            Get
                Return Me.imageURLField
            End Get
            Set
                Me.imageURLField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting this leaves ImageWidthSpecified untouched; a caller building an Image must set
        ''' both, or the width is dropped when serialized.
        ''' </summary>
        Public Property ImageWidth() As Integer
            Get
                Return Me.imageWidthField
            End Get
            Set
                Me.imageWidthField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; the serializer pairs it with ImageWidth
        ''' by the name pattern property plus Specified, so renaming either side breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ImageWidthSpecified() As Boolean
            Get
                Return Me.imageWidthFieldSpecified
            End Get
            Set
                Me.imageWidthFieldSpecified = value
            End Set
        End Property
        
        Public Property ImageHeight() As Integer
            Get
                Return Me.imageHeightField
            End Get
            Set
                Me.imageHeightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ImageHeightSpecified() As Boolean
            Get
                Return Me.imageHeightFieldSpecified
            End Get
            Set
                Me.imageHeightFieldSpecified = value
            End Set
        End Property
        
        Public Property ImageFileSize() As Integer
            Get
                Return Me.imageFileSizeField
            End Get
            Set
                Me.imageFileSizeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ImageFileSizeSpecified() As Boolean
            Get
                Return Me.imageFileSizeFieldSpecified
            End Get
            Set
                Me.imageFileSizeFieldSpecified = value
            End Set
        End Property
        
        Public Property ThumbnailURL() As String
            Get
                Return Me.thumbnailURLField
            End Get
            Set
                Me.thumbnailURLField = value
            End Set
        End Property
        
        Public Property ThumbnailWidth() As Integer
            Get
                Return Me.thumbnailWidthField
            End Get
            Set
                Me.thumbnailWidthField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ThumbnailWidthSpecified() As Boolean
            Get
                Return Me.thumbnailWidthFieldSpecified
            End Get
            Set
                Me.thumbnailWidthFieldSpecified = value
            End Set
        End Property
        
        Public Property ThumbnailHeight() As Integer
            Get
                Return Me.thumbnailHeightField
            End Get
            Set
                Me.thumbnailHeightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ThumbnailHeightSpecified() As Boolean
            Get
                Return Me.thumbnailHeightFieldSpecified
            End Get
            Set
                Me.thumbnailHeightFieldSpecified = value
            End Set
        End Property
        
        Public Property ThumbnailFileSize() As Integer
            Get
                Return Me.thumbnailFileSizeField
            End Get
            Set
                Me.thumbnailFileSizeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ThumbnailFileSizeSpecified() As Boolean
            Get
                Return Me.thumbnailFileSizeFieldSpecified
            End Get
            Set
                Me.thumbnailFileSizeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Postal parts of a result, all optional strings. FormattedAddress is stored separately and
    ''' never built from the other fields, so it can disagree with them.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Address
        
        Private addressLineField As String
        
        Private primaryCityField As String
        
        Private secondaryCityField As String
        
        Private subdivisionField As String
        
        Private postalCodeField As String
        
        Private countryRegionField As String
        
        Private formattedAddressField As String
        
        Public Property AddressLine() As String
            Get
                Return Me.addressLineField
            End Get
            Set
                Me.addressLineField = value
            End Set
        End Property
        
        Public Property PrimaryCity() As String
            Get
                Return Me.primaryCityField
            End Get
            Set
                Me.primaryCityField = value
            End Set
        End Property
        
        Public Property SecondaryCity() As String
            Get
                Return Me.secondaryCityField
            End Get
            Set
                Me.secondaryCityField = value
            End Set
        End Property
        
        Public Property Subdivision() As String
            Get
                Return Me.subdivisionField
            End Get
            Set
                Me.subdivisionField = value
            End Set
        End Property
        
        Public Property PostalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
        
        Public Property CountryRegion() As String
            Get
                Return Me.countryRegionField
            End Get
            Set
                Me.countryRegionField = value
            End Set
        End Property
        
        Public Property FormattedAddress() As String
            Get
                Return Me.formattedAddressField
            End Get
            Set
                Me.formattedAddressField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Brackets let the class reuse the name DateTime; inside namespace LiveSearch an unqualified
    ''' DateTime means this class, so code here needing the framework type must write
    ''' System.DateTime. No part is range-checked: Month = 13 is stored and sent as given.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class [DateTime]
        
        ''' <summary>
        ''' With no Specified flags these Integers are always written, so an unset part goes out as
        ''' 0.
        ''' </summary>
        Private yearField As Integer
        
        Private monthField As Integer
        
        Private dayField As Integer
        
        Private hourField As Integer
        
        Private minuteField As Integer
        
        Private secondField As Integer
        
        Public Property Year() As Integer
            Get
                Return Me.yearField
            End Get
            Set
                Me.yearField = value
            End Set
        End Property
        
        Public Property Month() As Integer
            Get
                Return Me.monthField
            End Get
            Set
                Me.monthField = value
            End Set
        End Property
        
        Public Property Day() As Integer
            Get
                Return Me.dayField
            End Get
            Set
                Me.dayField = value
            End Set
        End Property
        
        Public Property Hour() As Integer
            Get
                Return Me.hourField
            End Get
            Set
                Me.hourField = value
            End Set
        End Property
        
        Public Property Minute() As Integer
            Get
                Return Me.minuteField
            End Get
            Set
                Me.minuteField = value
            End Set
        End Property
        
        Public Property Second() As Integer
            Get
                Return Me.secondField
            End Get
            Set
                Me.secondField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One block of a reply: Source holds the SourceType name read from the XML, Offset and Total
    ''' are Integer paging figures, and Results holds the items.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex")>  _
    Public Class SourceResponse
        
        Private sourceField As SourceType
        
        Private offsetField As Integer
        
        Private totalField As Integer
        
        Private resultsField() As Result
        
        Public Property Source() As SourceType
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        Public Property Offset() As Integer
            Get
                Return Me.offsetField
            End Get
            Set
                Me.offsetField = value
            End Set
        End Property
        
        Public Property Total() As Integer
            Get
                Return Me.totalField
            End Get
            Set
                Me.totalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A missing Results element leaves this Nothing while an empty one yields a zero-length
        ''' array, so callers must test for Nothing before reading Length.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Results() As Result()
            Get
                Return Me.resultsField
            End Get
            Set
                Me.resultsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Return value of Search, read from the Response element named on that method; Responses is
    ''' Nothing when the reply has no Responses child, so check it before iterating.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SearchResponse
        
        Private responsesField() As SourceResponse
        
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Responses() As SourceResponse()
            Get
                Return Me.responsesField
            End Get
            Set
                Me.responsesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Per-source part of a request. The field initializers are what a fresh instance sends: Web,
    ''' offset 0, count 10, default sort and the Title, Description and Url fields.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class SourceRequest
        
        Private sourceField As SourceType = SourceType.Web
        
        Private offsetField As Integer = 0
        
        ''' <summary>
        ''' Nothing here limits Count or rejects a negative Offset; any bounds are left to the
        ''' service.
        ''' </summary>
        Private countField As Integer = 10
        
        Private fileTypeField As String
        
        Private sortByField As SortByType = SortByType.Default
        
        ''' <summary>
        ''' Title Or (Description Or Url) is 1 Or 2 Or 4 = 7; since ResultFieldMask has
        ''' FlagsAttribute, the serializer writes it as the space-separated names Title Description
        ''' Url.
        ''' </summary>
        Private resultFieldsField As ResultFieldMask = ResultFieldMask.Title Or (ResultFieldMask.Description Or ResultFieldMask.Url)
        
        ''' <summary>
        ''' Nothing by default, so no SearchTagFilters element is sent until the caller assigns an
        ''' array; Nothing entries in it are skipped as for Requests.
        ''' </summary>
        Private searchTagFiltersField() As String
        
        Public Property Source() As SourceType
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        Public Property Offset() As Integer
            Get
                Return Me.offsetField
            End Get
            Set
                Me.offsetField = value
            End Set
        End Property
        
        Public Property Count() As Integer
            Get
                Return Me.countField
            End Get
            Set
                Me.countField = value
            End Set
        End Property
        
        Public Property FileType() As String
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer leaves SortBy out of the XML whenever its value equals this attribute's
        ''' default, SortByType.Default, the same as the field initializer above; Distance is sent.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(SortByType.[Default])>  _
        Public Property SortBy() As SortByType
            Get
                Return Me.sortByField
            End Get
            Set
                Me.sortByField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning replaces the default mask rather than adding to it: Title Or Phone Or Address
        ''' Or Location is 1 + 8 + 16 + 32 = 57 and no longer includes Description or Url.
        ''' </summary>
        Public Property ResultFields() As ResultFieldMask
            Get
                Return Me.resultFieldsField
            End Get
            Set
                Me.resultFieldsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property SearchTagFilters() As String()
            Get
                Return Me.searchTagFiltersField
            End Get
            Set
                Me.searchTagFiltersField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Serves both as the request's search center and as a result's position. The three Doubles
    ''' default to 0 and are always written, so an unset Location still sends 0, 0 and radius 0.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Location
        
        Private latitudeField As Double
        
        Private longitudeField As Double
        
        Private radiusField As Double
        
        Public Property Latitude() As Double
            Get
                Return Me.latitudeField
            End Get
            Set
                Me.latitudeField = value
            End Set
        End Property
        
        Public Property Longitude() As Double
            Get
                Return Me.longitudeField
            End Get
            Set
                Me.longitudeField = value
            End Set
        End Property
        
        Public Property Radius() As Double
            Get
                Return Me.radiusField
            End Get
            Set
                Me.radiusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One returned item; elements missing from the reply leave their properties Nothing, so Phone,
    ''' Address or Location may each be Nothing on any item.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Result
        
        Private titleField As String
        
        Private phoneField As String
        
        Private addressField As Address
        
        Private locationField As Location
        
        Public Property Title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property Phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        Public Property Address() As Address
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        Public Property Location() As Location
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Written and read by member name, not number; a reply naming a source not listed here makes
    ''' deserialization throw, so each new wire value needs a new member.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex")>  _
    Public Enum SourceType
        
        Web
        
        PhoneBook
    End Enum
    
    ''' <summary>
    ''' Member names are the wire values, so renaming Default or Distance changes what the service
    ''' receives.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex")>  _
    Public Enum SortByType
        
        [Default]
        
        Distance
    End Enum
    
    ''' <summary>
    ''' A cast such as CType(1, SafeSearchOptions) compiles, but serialization throws because that
    ''' value has no member name.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex")>  _
    Public Enum SafeSearchOptions
        
        Moderate
    End Enum
    
    ''' <summary>
    ''' Lacks FlagsAttribute, unlike ResultFieldMask, so values are written as one name each and
    ''' cannot be combined.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex")>  _
    Public Enum SearchFlags
        
        None
    End Enum
    
    ''' <summary>
    ''' Each member is a distinct power of two, so any subset combines with Or without overlap, from
    ''' 1 for Title alone to 63 for all six.
    ''' </summary>
    <System.FlagsAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex")>  _
    Public Enum ResultFieldMask
        
        Title = 1
        
        Description = 2
        
        Url = 4
        
        Phone = 8
        
        Address = 16
        
        Location = 32
    End Enum
    
    ''' <summary>
    ''' SOAP client of the search service. Url is the service's address: set it to another
    ''' server's address to send the requests there.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute([Namespace]:="http://schemas.microsoft.com/MSNSearch/2005/09/fex"),  _
     System.Diagnostics.DebuggerStepThrough()>  _
    Public Class MSNSearchService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' MyBase.New sets up the inherited client state before Url is assigned, so each new
        ''' instance starts at this fixed endpoint; timeout, credentials and proxy keep the
        ''' base-class defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://soap.search.msn.com/webservices.asmx"
        End Sub
        
        ''' <summary>
        ''' In wrapped document/literal style, Request travels as a Request element inside a Search
        ''' wrapper, and the reply is read from the element named Response on the return type; these
        ''' names must match the service schema.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://schemas.microsoft.com/MSNSearch/2005/09/fex/Search", RequestNamespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex", ResponseNamespace:="http://schemas.microsoft.com/MSNSearch/2005/09/fex", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Search(ByVal Request As SearchRequest) As <System.Xml.Serialization.XmlElementAttribute("Response")> SearchResponse
            ' Invoke finds this method's attributes by the name given, serializes the argument and
            ' blocks until the HTTP reply arrives. It raises SoapException for a SOAP fault and
            ' WebException for transport errors.
            Dim results() As Object = Me.Invoke("Search", New Object() {Request})
            ' Invoke's array holds the return value first, then any out parameters; Search has
            ' none, so element 0 is the whole reply, cast back with CType.
            Return CType(results(0),SearchResponse)
        End Function
    End Class
    
End Namespace
