''' <summary>
''' Presents a table's DataRowCollection, held by reference rather than copied, as
''' ViewReportCertificatoTypedRow items, so later changes to the table show through.
''' </summary>
Public Class ViewReportCertificatoTypedRowCollection
	Inherits Framework.Data.clsDataRowCollection

#Region " Constructors "

	Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)

		MyBase.New()
		F_Records = tprwcRecords

	End Sub

#End Region

#Region " Default Property "

	Public Default Shadows ReadOnly Property Item(ByVal intIndex As Integer) As ViewReportCertificatoTypedRow
		Get
            ' An index outside 0 to Count-1 throws from DataRowCollection, and a row of any other
            ' type makes the cast throw.
            Return CType(F_Records(intIndex), ViewReportCertificatoTypedRow)

		End Get
	End Property

#End Region

#Region " Public Methods "

	Private Overloads Sub Add(ByVal Record As ViewReportCertificatoTypedRow)

		F_Records.Add(Record)

	End Sub

#End Region


End Class
