' Parameter objects for loading ViewBudgetItem data, derived from DataTableParameter through the
' abstract ViewBudgetItemTableBaseParameter. One class carries no value, and the others carry a
' single Integer key, either an item ID or a project ID. The Friend constructors restrict creation
' to this assembly, and each Overridable property can be overwritten later without checks.
Imports Framework.Parameters

#Region "ViewBudgetItemTableBaseParameter"
Public MustInherit Class ViewBudgetItemTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "ViewBudgetItemLoadTableParameter"
Public Class ViewBudgetItemLoadTableParameter
	Inherits ViewBudgetItemTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "ViewBudgetItemLoadByIDItemTableParameter"
''' <summary>
''' Keyed by intIDItem, while the next class carries intIDProgetto; both hold one Integer, so
''' picking the wrong class still compiles.
''' </summary>
Public Class ViewBudgetItemLoadByIDItemTableParameter
	Inherits ViewBudgetItemTableBaseParameter
	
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

#Region "ViewBudgetItemLoadByIDProgettoTableParameter"
Public Class ViewBudgetItemLoadByIDProgettoTableParameter
	Inherits ViewBudgetItemTableBaseParameter
	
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
