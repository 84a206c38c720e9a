' Parameter objects for two related loads, Subitem1 and Subitem2, each with its own abstract base
' derived from DataTableParameter. So a method can accept one hierarchy's base without also
' accepting the other's requests. In each hierarchy, the plain and ModelloBase classes carry no
' value, and the rest carry one Integer key: a project, an item, or a Subitem1 or Subitem2 ID.
' Every constructor is Friend, and every property is Overridable and writable with no validation.
Imports Framework.Parameters

#Region "Subitem1TableBaseParameter"
''' <summary>
''' Base for the Subitem1 requests; its Friend constructor keeps subclasses inside this assembly.
''' </summary>
Public MustInherit Class Subitem1TableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "Subitem1LoadTableParameter"
''' <summary>
''' Adds no field; it differs from Subitem1LoadModelloBaseTableParameter only by type.
''' </summary>
Public Class Subitem1LoadTableParameter
	Inherits Subitem1TableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "Subitem1LoadByIDProgettoTableParameter"
Public Class Subitem1LoadByIDProgettoTableParameter
	Inherits Subitem1TableBaseParameter
	
	Private _intIDProgetto As Integer
	
	''' <summary>
	''' Stores the project ID as given, accepting zero or negative values.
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

#Region "Subitem1LoadByIDItemTableParameter"
''' <summary>
''' Keyed by intIDItem; the setter can change it after construction.
''' </summary>
Public Class Subitem1LoadByIDItemTableParameter
	Inherits Subitem1TableBaseParameter
	
	Private _intIDItem As Integer
	
	Friend Sub New(ByVal intIDItem As Integer)
		_intIDItem = intIDItem
	End Sub
	
	Public Overridable Property intIDItem() As Integer
		Get
			Return _intIDItem
		End Get
		Set 
			_intIDItem = value
		End Set
	End Property
	
End Class
#End Region

#Region "Subitem1LoadModelloBaseTableParameter"
Public Class Subitem1LoadModelloBaseTableParameter
	Inherits Subitem1TableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "Subitem1LoadByIdSubitem1TableParameter"
''' <summary>
''' Keyed by the Subitem1 record's own ID, held in intIDSubitem1.
''' </summary>
Public Class Subitem1LoadByIdSubitem1TableParameter
	Inherits Subitem1TableBaseParameter
	
	Private _intIDSubitem1 As Integer
	
	Friend Sub New(ByVal intIDSubitem1 As Integer)
		_intIDSubitem1 = intIDSubitem1
	End Sub
	
	Public Overridable Property intIDSubitem1() As Integer
		Get
			Return _intIDSubitem1
		End Get
		Set 
			_intIDSubitem1 = value
		End Set
	End Property
	
End Class
#End Region

   #Region "Subitem1LoadByIdSubitem2TableParameter"
   ''' <summary>
   ''' Loads Subitem1 data by a Subitem2 ID, so its field name differs from its class's own entity.
   ''' </summary>
   Public Class Subitem1LoadByIdSubitem2TableParameter
       Inherits Subitem1TableBaseParameter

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

#Region "Subitem2TableBaseParameter"
''' <summary>
''' Separate base for the Subitem2 requests, so they do not share a type with the Subitem1 requests
''' above.
''' </summary>
Public MustInherit Class Subitem2TableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "Subitem2LoadTableParameter"
''' <summary>
''' Adds no field, like Subitem2LoadModelloBaseTableParameter; the two differ only by type.
''' </summary>
Public Class Subitem2LoadTableParameter
	Inherits Subitem2TableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "Subitem2LoadByIDProgettoTableParameter"
Public Class Subitem2LoadByIDProgettoTableParameter
	Inherits Subitem2TableBaseParameter
	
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

#Region "Subitem2LoadModelloBaseTableParameter"
Public Class Subitem2LoadModelloBaseTableParameter
	Inherits Subitem2TableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "Subitem2LoadByIDSubitem1TableParameter"
''' <summary>
''' Loads Subitem2 data by a Subitem1 ID, the reverse of Subitem1LoadByIdSubitem2TableParameter.
''' </summary>
Public Class Subitem2LoadByIDSubitem1TableParameter
	Inherits Subitem2TableBaseParameter
	
	Private _intIDSubitem1 As Integer
	
	Friend Sub New(ByVal intIDSubitem1 As Integer)
		_intIDSubitem1 = intIDSubitem1
	End Sub
	
	Public Overridable Property intIDSubitem1() As Integer
		Get
			Return _intIDSubitem1
		End Get
		Set 
			_intIDSubitem1 = value
		End Set
	End Property
	
End Class
#End Region

#Region "Subitem2LoadByIdSubitem2TableParameter"
''' <summary>
''' Keyed by the Subitem2 record's own ID, held in intIDSubitem2.
''' </summary>
Public Class Subitem2LoadByIdSubitem2TableParameter
	Inherits Subitem2TableBaseParameter
	
	Private _intIDSubitem2 As Integer
	
	Friend Sub New(ByVal intIDSubitem2 As Integer)
		_intIDSubitem2 = intIDSubitem2
	End Sub
	
	Public Overridable Property intIDSubitem2() As Integer
		Get
			Return _intIDSubitem2
		End Get
		Set 
			_intIDSubitem2 = value
		End Set
	End Property
	
End Class
#End Region
