' Parameter objects for loading Ordine data, all derived from DataTableParameter through the
' abstract OrdineTableBaseParameter. Each concrete class carries the filter values its name refers
' to: nothing for the plain load, one Integer ID for the by-ID variants, and a supplier String
' plus a project ID for the combined filter. Instances can be built only inside this assembly
' because every constructor is Friend. After that, each Overridable property can be read or
' overwritten with no validation.
Imports Framework.Parameters

#Region "OrdineTableBaseParameter"
''' <summary>
''' Shared base for the Ordine requests; its Friend constructor keeps subclasses inside this
''' assembly.
''' </summary>
Public MustInherit Class OrdineTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "OrdineLoadTableParameter"
''' <summary>
''' Carries no filter value; only its type sets it apart from the other Ordine requests.
''' </summary>
Public Class OrdineLoadTableParameter
	Inherits OrdineTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "OrdineLoadByIDProgettoTableParameter"
Public Class OrdineLoadByIDProgettoTableParameter
	Inherits OrdineTableBaseParameter
	
	Private _intIDProgetto As Integer
	
	''' <summary>
	''' Stores the project ID as passed; any Integer, including zero, is accepted.
	''' </summary>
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

#Region "OrdineLoadByIDMacroOrdineTableParameter"
''' <summary>
''' Same shape as the other single-ID classes here; only the field and property name show which key
''' is meant.
''' </summary>
Public Class OrdineLoadByIDMacroOrdineTableParameter
	Inherits OrdineTableBaseParameter
	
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

#Region "OrdineLoadByIDCertificatoTableParameter"
Public Class OrdineLoadByIDCertificatoTableParameter
	Inherits OrdineTableBaseParameter
	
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

#Region "OrdineLoadByIdOrdineTableParameter"
''' <summary>
''' Keyed by the Ordine's own ID rather than by a related entity's ID.
''' </summary>
Public Class OrdineLoadByIdOrdineTableParameter
	Inherits OrdineTableBaseParameter
	
	Private _intIDOrdine As Integer
	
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

#Region "OrdineLoadByIDSubitem1TableParameter"
   ''' <summary>
   ''' The Subitem1 and Subitem2 classes below are identical apart from the field name, so which
   ''' class is built decides which key is sent.
   ''' </summary>
   Public Class OrdineLoadByIDSubitem1TableParameter
       Inherits OrdineTableBaseParameter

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

#Region "OrdineLoadByIDSubitem2TableParameter"
   Public Class OrdineLoadByIDSubitem2TableParameter
       Inherits OrdineTableBaseParameter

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

#Region "OrdineLoadByFornitoreAndIDProgettoTableParameter"
''' <summary>
''' This is the only class in this file with a reference-type field, so strFornitore may hold
''' Nothing or an empty string; neither the constructor nor the setter checks it.
''' </summary>
Public Class OrdineLoadByFornitoreAndIDProgettoTableParameter
	Inherits OrdineTableBaseParameter
	
	Private _strFornitore As String
	
	Public Overridable Property strFornitore() As String
		Get
			Return _strFornitore
		End Get
		Set 
			' A Set block with no parameter list uses the implicit value parameter, which has the
			' property's type, here String.
			_strFornitore = value
		End Set
	End Property
	
	Private _intIDProgetto As Integer
	
	Public Overridable Property intIDProgetto() As Integer
		Get
			Return _intIDProgetto
		End Get
		Set 
			_intIDProgetto = value
		End Set
	End Property
	
	''' <summary>
	''' Takes the supplier first and the project ID second, and stores both as given.
	''' </summary>
	Friend Sub New(ByVal strFornitore As String, ByVal intIDProgetto As Integer)
		_strFornitore = strFornitore
		_intIDProgetto = intIDProgetto
	End Sub
	
End Class
#End Region
