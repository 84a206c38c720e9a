' Public concrete class over OSMBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class OSMBusiness
	Inherits OSMBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.OSMDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
