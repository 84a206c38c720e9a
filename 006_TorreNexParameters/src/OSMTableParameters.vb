' Parameter objects for loading OSM data. Each one derives from DataTableParameter through the
' abstract OSMTableBaseParameter, so a caller can accept that base as the common type for any OSM
' load request. Each concrete class holds only the filter values its name points to: none, a
' single Integer ID, or an Integer ID paired with a DateTime. Every constructor is Friend, so
' instances are created only from inside this assembly. Every property is read/write and
' Overridable with no checks, so a value set at construction can be replaced later.
Imports Framework.Parameters

#Region "OSMTableBaseParameter"
''' <summary>
''' This base has only a Friend constructor, so a class outside this assembly cannot derive from it,
''' because a subclass must be able to call some base constructor.
''' </summary>
Public MustInherit Class OSMTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "OSMLoadTableParameter"
''' <summary>
''' Adds no field, so the type itself is the only thing that sets this request apart from its
''' siblings.
''' </summary>
Public Class OSMLoadTableParameter
	Inherits OSMTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "OSMLoadByIDProgettoTableParameter"
Public Class OSMLoadByIDProgettoTableParameter
	Inherits OSMTableBaseParameter
	
	Private _intIDProgetto As Integer
	
	''' <summary>
	''' Stores the ID exactly as given; zero or negative values pass through without any check.
	''' </summary>
	Friend Sub New(ByVal intIDProgetto As Integer)
		_intIDProgetto = intIDProgetto
	End Sub
	
	''' <summary>
	''' The setter can overwrite the constructor's value at any time, and the getter returns
	''' whatever was stored last.
	''' </summary>
	Public Overridable Property intIDProgetto() As Integer
		Get
			Return _intIDProgetto
		End Get
		Set 
			_intIDProgetto = value
		End Set
	End Property
	
End Class
#End Region

#Region "OSMLoadByIdOSMTableParameter"
Public Class OSMLoadByIdOSMTableParameter
	Inherits OSMTableBaseParameter
	
	Private _intIDOSM As Integer
	
	Friend Sub New(ByVal intIDOSM As Integer)
		_intIDOSM = intIDOSM
	End Sub
	
	Public Overridable Property intIDOSM() As Integer
		Get
			Return _intIDOSM
		End Get
		Set 
			_intIDOSM = value
		End Set
	End Property
	
End Class
#End Region

   #Region "OSMLoadByIDSubitem1TableParameter"
   ''' <summary>
   ''' Same single-ID shape as the classes above; only the field name says which key is carried.
   ''' </summary>
   Public Class OSMLoadByIDSubitem1TableParameter
       Inherits OSMTableBaseParameter

       Private _intIDSubitem1 As Integer

       Friend Sub New(ByVal intIDSubitem1 As Integer)
           _intIDSubitem1 = intIDSubitem1
       End Sub

       Public Overridable Property intIDSubitem1() As Integer
           Get
               Return _intIDSubitem1
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem1 = value
           End Set
       End Property
   End Class
#End Region

   #Region "OSMLoadByIDSubitem2TableParameter"
   Public Class OSMLoadByIDSubitem2TableParameter
       Inherits OSMTableBaseParameter

       Private _intIDSubitem2 As Integer

       Friend Sub New(ByVal intIDSubitem2 As Integer)
           _intIDSubitem2 = intIDSubitem2
       End Sub

       Public Overridable Property intIDSubitem2() As Integer
           Get
               Return _intIDSubitem2
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem2 = value
           End Set
       End Property
   End Class
#End Region

#Region "OSMLoadByIDSubitem1AndDataTableParameter"
   ''' <summary>
   ''' Two value-type fields, an Integer and a DateTime, so neither can be Nothing; both get their
   ''' values from the constructor at the end of the class.
   ''' </summary>
   Public Class OSMLoadByIDSubitem1AndDataTableParameter
       Inherits OSMTableBaseParameter

       Private _intIDSubitem1 As Integer

       Public Overridable Property intIDSubitem1() As Integer
           Get
               Return _intIDSubitem1
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem1 = value
           End Set
       End Property

       Private _dttmData As DateTime

       Public Overridable Property dttmData() As DateTime
           Get
               Return _dttmData
           End Get
           Set(ByVal value As DateTime)
               _dttmData = value
           End Set
       End Property

       ''' <summary>
       ''' The ID comes first and the date second; for example, New(12, d) leaves intIDSubitem1 at
       ''' 12 and dttmData at d.
       ''' </summary>
       Friend Sub New(ByVal intIDSubitem1 As Integer, ByVal dttmData As DateTime)
           _intIDSubitem1 = intIDSubitem1
           _dttmData = dttmData
       End Sub

   End Class
#End Region

#Region "OSMLoadByIDSubitem2AndDataTableParameter"
   ''' <summary>
   ''' Same layout as the Subitem1-and-date class above; only the ID field differs, so a change to
   ''' one usually belongs in the other too.
   ''' </summary>
   Public Class OSMLoadByIDSubitem2AndDataTableParameter
       Inherits OSMTableBaseParameter

       Private _intIDSubitem2 As Integer

       Public Overridable Property intIDSubitem2() As Integer
           Get
               Return _intIDSubitem2
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem2 = value
           End Set
       End Property

       Private _dttmData As DateTime

       Public Overridable Property dttmData() As DateTime
           Get
               Return _dttmData
           End Get
           Set(ByVal value As DateTime)
               _dttmData = value
           End Set
       End Property

       ''' <summary>
       ''' The argument order matches the Subitem1 variant: ID first, then date.
       ''' </summary>
       Friend Sub New(ByVal intIDSubitem2 As Integer, ByVal dttmData As DateTime)
           _intIDSubitem2 = intIDSubitem2
           _dttmData = dttmData
       End Sub

   End Class
#End Region
