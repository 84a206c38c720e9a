' Typed row for Certificato tables that builds four helper objects over itself and exposes each
' through a read-only property with its concrete type.
Imports Framework.Data

Partial Public Class CertificatoTypedRow
    Inherits clsDataRow

#Region " Costructors "

    ''' <summary>
    ''' Friend keeps construction inside this assembly; the DataRowBuilder comes from the owning
    ''' DataTable.
    ''' </summary>
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub

#End Region

#Region " Metodi di accesso ai TypedRowItems "

    ''' <summary>
    ''' Each accessor casts a base-class field, so a field of another type raises
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems As CertificatoTypedRowItems
        Get
            Return CType(F_TypedRow, CertificatoTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property NoTypedItems As CertificatoNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, CertificatoNoTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property IsNull As CertificatoIsNull
        Get
            Return CType(F_IsNullItem, CertificatoIsNull)
        End Get
    End Property

    Public Overridable ReadOnly Property SetNull As CertificatoSetNull
        Get
            Return CType(F_SetNullItem, CertificatoSetNull)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Must assign exactly these types for the accessors' casts to succeed.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()

        F_TypedRow = New CertificatoTypedRowItems(Me)
        F_NoTypedRow = New CertificatoNoTypedRowItems(Me)
        F_IsNullItem = New CertificatoIsNull(Me)
        F_SetNullItem = New CertificatoSetNull(Me)

    End Sub

End Class
