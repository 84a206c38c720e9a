''' <summary>
''' Gives the ViewSpalmaturaOrdinato table's DataRowCollection, held by reference rather than
''' copied, an indexer typed as ViewSpalmaturaOrdinatoTypedRow.
''' </summary>
Public Class ViewSpalmaturaOrdinatoTypedRowCollection
	Inherits Framework.Data.clsDataRowCollection

#Region " Constructors "

	Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)

		MyBase.New()
		F_Records = tprwcRecords

	End Sub

#End Region

#Region " Default Property "

	Public Default Shadows ReadOnly Property Item(ByVal intIndex As Integer) As ViewSpalmaturaOrdinatoTypedRow
		Get
            ' The index must be 0 to Count-1, else DataRowCollection throws; a row of another type
            ' fails the cast.
            Return CType(F_Records(intIndex), ViewSpalmaturaOrdinatoTypedRow)

		End Get
	End Property

#End Region

#Region " Public Methods "

	Private Overloads Sub Add(ByVal Record As ViewSpalmaturaOrdinatoTypedRow)

		F_Records.Add(Record)

	End Sub

#End Region


End Class
