' Public concrete class over FestiviBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class FestiviBusiness
	Inherits FestiviBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.FestiviDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
