' Parameter objects for loading SILCredito data, all derived from DataTableParameter through the
' abstract SILCreditoTableBaseParameter. The concrete classes carry no value, a single Integer ID,
' or an Integer subitem ID paired with a DateTime. Each constructor is Friend, so requests are
' built inside this assembly. Each Overridable property can be overwritten afterwards without
' validation.
Imports Framework.Parameters

#Region "SILCreditoTableBaseParameter"
''' <summary>
''' Only a Friend constructor exists, so no class outside this assembly can derive from this base.
''' </summary>
Public MustInherit Class SILCreditoTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "SILCreditoLoadTableParameter"
''' <summary>
''' Carries no filter; its type alone sets it apart.
''' </summary>
Public Class SILCreditoLoadTableParameter
	Inherits SILCreditoTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "SILCreditoLoadByIdSILCreditoTableParameter"
Public Class SILCreditoLoadByIdSILCreditoTableParameter
	Inherits SILCreditoTableBaseParameter
	
	Private _intIDSILCredito As Integer
	
	''' <summary>
	''' Stores the ID exactly as passed, with no check for zero or negative values.
	''' </summary>
	Friend Sub New(ByVal intIDSILCredito As Integer)
		_intIDSILCredito = intIDSILCredito
	End Sub
	
	Public Overridable Property intIDSILCredito() As Integer
		Get
			Return _intIDSILCredito
		End Get
		Set 
			_intIDSILCredito = value
		End Set
	End Property
	
End Class
#End Region

#Region "SILCreditoLoadByIDSubitem1TableParameter"
   ''' <summary>
   ''' Carries only the subitem ID; the next class adds a date alongside the same key.
   ''' </summary>
   Public Class SILCreditoLoadByIDSubitem1TableParameter
       Inherits SILCreditoTableBaseParameter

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

#Region "SILCreditoLoadByIDSubitem1AndDataTableParameter"
   ''' <summary>
   ''' Holds an Integer and a DateTime, both value types, so neither can be Nothing; the constructor
   ''' at the end of the class sets both.
   ''' </summary>
   Public Class SILCreditoLoadByIDSubitem1AndDataTableParameter
       Inherits SILCreditoTableBaseParameter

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
       ''' The ID comes first and the date second; for example, New(4, d) leaves intIDSubitem1 at 4
       ''' and dttmData at d.
       ''' </summary>
       Friend Sub New(ByVal intIDSubitem1 As Integer, ByVal dttmData As DateTime)
           _intIDSubitem1 = intIDSubitem1
           _dttmData = dttmData
       End Sub

   End Class
#End Region

#Region "SILCreditoLoadByIDSubitem2TableParameter"
   ''' <summary>
   ''' Same single-ID shape as the Subitem1 class, keyed by intIDSubitem2.
   ''' </summary>
   Public Class SILCreditoLoadByIDSubitem2TableParameter
       Inherits SILCreditoTableBaseParameter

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

   #Region "SILCreditoLoadByIDSubitem2AndDataTableParameter"
   ''' <summary>
   ''' Mirrors the Subitem1-and-date class with the Subitem2 ID, so a change to one usually belongs
   ''' in the other too.
   ''' </summary>
   Public Class SILCreditoLoadByIDSubitem2AndDataTableParameter
       Inherits SILCreditoTableBaseParameter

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
