' Parameter objects for loading ViewBudgetSubitem1 data, each derived from
' ViewBudgetSubitem1TableBaseParameter. One class carries no value, and the other two each carry
' one Integer key, a project ID or an item ID. Every constructor is Friend, so instances are
' created inside this assembly. The Overridable properties can replace the stored key at any time
' without validation.
Imports Framework.Parameters

#Region "ViewBudgetSubitem1LoadTableParameter"
Public Class ViewBudgetSubitem1LoadTableParameter
	Inherits ViewBudgetSubitem1TableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "ViewBudgetSubitem1LoadByIDProgettoTableParameter"
Public Class ViewBudgetSubitem1LoadByIDProgettoTableParameter
	Inherits ViewBudgetSubitem1TableBaseParameter
	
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

#Region "ViewBudgetSubitem1LoadByIDItemTableParameter"
''' <summary>
''' Same shape as the project-keyed class above; only the intIDItem name shows which key is carried.
''' </summary>
Public Class ViewBudgetSubitem1LoadByIDItemTableParameter
	Inherits ViewBudgetSubitem1TableBaseParameter
	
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
