' Parameter objects for loading Versione data, derived from DataTableParameter through the
' abstract VersioneTableBaseParameter. The two concrete classes carry either no value or one
' Integer, and only this assembly can build them through their Friend constructors.
Imports Framework.Parameters

#Region "VersioneTableBaseParameter"
Public MustInherit Class VersioneTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "VersioneLoadTableParameter"
Public Class VersioneLoadTableParameter
	Inherits VersioneTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "VersioneLoadByIdVersioneTableParameter"
''' <summary>
''' The value carried is intNumeroVersione, even though the class name refers to an ID; the
''' constructor and setter store any Integer as given.
''' </summary>
Public Class VersioneLoadByIdVersioneTableParameter
	Inherits VersioneTableBaseParameter
	
	Private _intNumeroVersione As Integer
	
	Friend Sub New(ByVal intNumeroVersione As Integer)
		_intNumeroVersione = intNumeroVersione
	End Sub
	
	Public Overridable Property intNumeroVersione() As Integer
		Get
			Return _intNumeroVersione
		End Get
		Set 
			_intNumeroVersione = value
		End Set
	End Property
	
End Class
#End Region
