' Defines the request object for loading Impostazioni data: an abstract base over
' DataTableParameter with a Friend constructor, and one keyless subclass whose type alone
' identifies the request.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class ImpostazioniTableBaseParameter
    Inherits DataTableParameter

    Friend Sub New()
        MyBase.New()
    End Sub

End Class

Public Class ImpostazioniLoadTableParameter
    Inherits ImpostazioniTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Impostazioni
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class
