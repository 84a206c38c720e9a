''' <summary>
''' Typed view over a table's DataRowCollection; the indexer casts each row to SILCreditoTypedRow,
''' which holds only when the owning table creates rows of that type.
''' </summary>
Public Class SILCreditoTypedRowCollection
	Inherits Framework.Data.clsDataRowCollection

	Public Sub New(ByVal tprwcRecords As DataRowCollection)
		MyBase.New()
		F_Records = tprwcRecords
	End Sub

	Public Default ReadOnly Property Item(ByVal intIndex As Int32) As SILCreditoTypedRow
		Get
			Return DirectCast(F_Records.Item(intIndex), SILCreditoTypedRow)
		End Get
	End Property

	Private Overloads Sub Add(ByVal Record As SILCreditoTypedRow)
          F_Records.Add(Record)
    End Sub

End Class
