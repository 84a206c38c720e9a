' Parameter objects for loading SIL data, all derived from DataTableParameter through the abstract
' SILTableBaseParameter. Most classes carry a single Integer key, such as an order, macro order,
' certificate, SIL, project or subitem ID. Two classes pair a subitem ID with a DateTime.
' SILLoadByIDProgettoTableParameter and SILLoadByIDProgettoViaOrdineTableParameter hold identical
' data, so only their type tells them apart. Every constructor is Friend, and every property is
' Overridable and writable with no checks.
Imports Framework.Parameters

#Region "SILTableBaseParameter"
''' <summary>
''' The Friend constructor keeps derivation from this base inside this assembly.
''' </summary>
Public MustInherit Class SILTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "SILLoadTableParameter"
''' <summary>
''' Adds no field; the type alone marks this as the unfiltered request.
''' </summary>
Public Class SILLoadTableParameter
	Inherits SILTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "SILLoadByIDOrdineTableParameter"
Public Class SILLoadByIDOrdineTableParameter
	Inherits SILTableBaseParameter
	
	Private _intIDOrdine As Integer
	
	''' <summary>
	''' Stores the order ID as given; any Integer is accepted.
	''' </summary>
	Friend Sub New(ByVal intIDOrdine As Integer)
		_intIDOrdine = intIDOrdine
	End Sub
	
	Public Overridable Property intIDOrdine() As Integer
		Get
			Return _intIDOrdine
		End Get
		Set 
			_intIDOrdine = value
		End Set
	End Property
	
End Class
#End Region

#Region "SILLoadByIDMacroOrdineTableParameter"
''' <summary>
''' Same single-Integer pattern, keyed here by intIDMacroOrdine.
''' </summary>
Public Class SILLoadByIDMacroOrdineTableParameter
	Inherits SILTableBaseParameter
	
	Private _intIDMacroOrdine As Integer
	
	Friend Sub New(ByVal intIDMacroOrdine As Integer)
		_intIDMacroOrdine = intIDMacroOrdine
	End Sub
	
	Public Overridable Property intIDMacroOrdine() As Integer
		Get
			Return _intIDMacroOrdine
		End Get
		Set 
			_intIDMacroOrdine = value
		End Set
	End Property
	
End Class
#End Region

#Region "SILLoadByIDCertificatoTableParameter"
''' <summary>
''' Keyed by intIDCertificato; the setter can replace the constructor's value later.
''' </summary>
Public Class SILLoadByIDCertificatoTableParameter
	Inherits SILTableBaseParameter
	
	Private _intIDCertificato As Integer
	
	Friend Sub New(ByVal intIDCertificato As Integer)
		_intIDCertificato = intIDCertificato
	End Sub
	
	Public Overridable Property intIDCertificato() As Integer
		Get
			Return _intIDCertificato
		End Get
		Set 
			_intIDCertificato = value
		End Set
	End Property
	
End Class
#End Region

#Region "SILLoadByIdSILTableParameter"
''' <summary>
''' Keyed by the SIL's own ID rather than by a related record's ID.
''' </summary>
Public Class SILLoadByIdSILTableParameter
	Inherits SILTableBaseParameter
	
	Private _intIDSIL As Integer
	
	Friend Sub New(ByVal intIDSIL As Integer)
		_intIDSIL = intIDSIL
	End Sub
	
	Public Overridable Property intIDSIL() As Integer
		Get
			Return _intIDSIL
		End Get
		Set 
			_intIDSIL = value
		End Set
	End Property
	
End Class
#End Region

#Region "SILLoadByIDProgettoTableParameter"
''' <summary>
''' Carries a project ID; compare with the ViaOrdine class below, which holds the same field.
''' </summary>
Public Class SILLoadByIDProgettoTableParameter
	Inherits SILTableBaseParameter
	
	Private _intIDProgetto As Integer
	
	Friend Sub New(ByVal intIDProgetto As Integer)
		_intIDProgetto = intIDProgetto
	End Sub
	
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

#Region "SILLoadByIDProgettoViaOrdineTableParameter"
''' <summary>
''' Holds exactly the same field and property as SILLoadByIDProgettoTableParameter. The field values
''' alone cannot tell the two requests apart, only the class type can, so build the one whose name
''' matches the intended load.
''' </summary>
Public Class SILLoadByIDProgettoViaOrdineTableParameter
	Inherits SILTableBaseParameter
	
	Private _intIDProgetto As Integer
	
	Friend Sub New(ByVal intIDProgetto As Integer)
		_intIDProgetto = intIDProgetto
	End Sub
	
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

   #Region "SILLoadByIDSubitem1TableParameter"
   ''' <summary>
   ''' Carries only the subitem ID; the following class adds a date alongside the same key.
   ''' </summary>
   Public Class SILLoadByIDSubitem1TableParameter
       Inherits SILTableBaseParameter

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

   #Region "SILLoadByIDSubitem1AndDataTableParameter"
   ''' <summary>
   ''' Both fields are value types, so neither can be Nothing; the constructor at the end of the
   ''' class assigns both.
   ''' </summary>
   Public Class SILLoadByIDSubitem1AndDataTableParameter
       Inherits SILTableBaseParameter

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
       ''' The ID comes first and the date second; for example, New(9, d) leaves intIDSubitem1 at 9
       ''' and dttmData at d.
       ''' </summary>
       Friend Sub New(ByVal intIDSubitem1 As Integer, ByVal dttmData As DateTime)
           _intIDSubitem1 = intIDSubitem1
           _dttmData = dttmData
       End Sub

   End Class
#End Region

   #Region "SILLoadByIDSubitem2TableParameter"
   ''' <summary>
   ''' Same single-ID shape as the Subitem1 class, keyed by intIDSubitem2.
   ''' </summary>
   Public Class SILLoadByIDSubitem2TableParameter
       Inherits SILTableBaseParameter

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

   #Region "SILLoadByIDSubitem2AndDataTableParameter"
   ''' <summary>
   ''' Mirrors SILLoadByIDSubitem1AndDataTableParameter with the Subitem2 ID, keeping the same
   ''' property pair and argument order.
   ''' </summary>
   Public Class SILLoadByIDSubitem2AndDataTableParameter
       Inherits SILTableBaseParameter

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
       ''' Takes the ID first, then the date, and stores both unchanged.
       ''' </summary>
       Friend Sub New(ByVal intIDSubitem2 As Integer, ByVal dttmData As DateTime)
           _intIDSubitem2 = intIDSubitem2
           _dttmData = dttmData
       End Sub

   End Class
#End Region
