' Wraps a ReportCertificatoDataSet and its parameter in a framework business object. The base
' class hands the parameter to the framework constructor. Init puts a fresh, empty dataset in
' F_Data. GetDataSetDA pairs the current F_Data and F_Parameter with a ReportCertificatoDataSetDA.
' The derived class adds only a public constructor.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class ReportCertificatoBaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As ReportCertificatoDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  ''' <summary>
  ''' Shadows the untyped base member, so the cast throws if F_Data holds any other DataSet type.
  ''' </summary>
  Public Overridable Shadows Property Data() As ReportCertificatoDataSet
    Get
      Return CType(Me.F_Data, ReportCertificatoDataSet)
    End Get
    Set(ByVal value As ReportCertificatoDataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As ReportCertificatoDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, ReportCertificatoDataSetBaseParameter)
    End Get
    Set(ByVal value As ReportCertificatoDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New ReportCertificatoDataSet

  End Sub

  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New ReportCertificatoDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class ReportCertificatoBusiness
  Inherits ReportCertificatoBaseBusiness

  Public Sub New(ByVal parametro As ReportCertificatoDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
