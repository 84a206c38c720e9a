' Parameter objects for loading Progetto data, derived from DataTableParameter through the
' abstract ProgettoTableBaseParameter. Two classes carry no value, the plain load and the
' ModelloBase load, so only their type tells them apart. Each of the rest carries one Integer ID
' of a related record, such as a subitem, macro order, holiday configuration, non-ordered entry or
' certificate. Construction is limited to this assembly by the Friend constructors. Each property
' is Overridable and can be overwritten without checks.
Imports Framework.Parameters

#Region "ProgettoTableBaseParameter"
''' <summary>
''' The Friend constructor keeps subclasses of this base inside this assembly.
''' </summary>
Public MustInherit Class ProgettoTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "ProgettoLoadTableParameter"
Public Class ProgettoLoadTableParameter
	Inherits ProgettoTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "ProgettoLoadModelloBaseTableParameter"
''' <summary>
''' Adds no field, like ProgettoLoadTableParameter; the two requests differ only by type.
''' </summary>
Public Class ProgettoLoadModelloBaseTableParameter
	Inherits ProgettoTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "ProgettoLoadByIdProgettoTableParameter"
Public Class ProgettoLoadByIdProgettoTableParameter
	Inherits ProgettoTableBaseParameter
	
	Private _intIDProgetto As Integer
	
	''' <summary>
	''' Stores the ID unchanged; zero or negative values are accepted.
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

#Region "ProgettoLoadByIDSubitem1TableParameter"
   ''' <summary>
   ''' The Subitem1 and Subitem2 classes have the same shape; only the field name differs.
   ''' </summary>
   Public Class ProgettoLoadByIDSubitem1TableParameter
       Inherits ProgettoTableBaseParameter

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

#Region "ProgettoLoadByIDSubitem2TableParameter"
   Public Class ProgettoLoadByIDSubitem2TableParameter
       Inherits ProgettoTableBaseParameter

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

#Region "ProgettoLoadByIDMacroOrdineTableParameter"
''' <summary>
''' Same single-Integer pattern as the classes above, keyed here by intIDMacroOrdine.
''' </summary>
Public Class ProgettoLoadByIDMacroOrdineTableParameter
	Inherits ProgettoTableBaseParameter
	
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

#Region "ProgettoLoadByIDConfigurazioneFestiviTableParameter"
''' <summary>
''' Keyed by intIDConfigurazioneFestivi, which the setter can replace after construction with no
''' range check.
''' </summary>
Public Class ProgettoLoadByIDConfigurazioneFestiviTableParameter
	Inherits ProgettoTableBaseParameter
	
	Private _intIDConfigurazioneFestivi As Integer
	
	Friend Sub New(ByVal intIDConfigurazioneFestivi As Integer)
		_intIDConfigurazioneFestivi = intIDConfigurazioneFestivi
	End Sub
	
	Public Overridable Property intIDConfigurazioneFestivi() As Integer
		Get
			Return _intIDConfigurazioneFestivi
		End Get
		Set 
			_intIDConfigurazioneFestivi = value
		End Set
	End Property
	
End Class
#End Region

#Region "ProgettoLoadByIDNonOrdinatoTableParameter"
''' <summary>
''' Keyed by intIDNonOrdinato; the constructor and setter store any Integer as given.
''' </summary>
Public Class ProgettoLoadByIDNonOrdinatoTableParameter
	Inherits ProgettoTableBaseParameter
	
	Private _intIDNonOrdinato As Integer
	
	Friend Sub New(ByVal intIDNonOrdinato As Integer)
		_intIDNonOrdinato = intIDNonOrdinato
	End Sub
	
	Public Overridable Property intIDNonOrdinato() As Integer
		Get
			Return _intIDNonOrdinato
		End Get
		Set 
			_intIDNonOrdinato = value
		End Set
	End Property
	
End Class
#End Region

#Region "ProgettoLoadByIDCertificatoTableParameter"
''' <summary>
''' Keyed by intIDCertificato; like every class here, it adds no behaviour beyond holding the value.
''' </summary>
Public Class ProgettoLoadByIDCertificatoTableParameter
	Inherits ProgettoTableBaseParameter
	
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
