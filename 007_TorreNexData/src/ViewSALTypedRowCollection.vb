''' <summary>
''' Gives the ViewSAL table's DataRowCollection, held by reference, an indexer typed as
''' ViewSALTypedRow.
''' </summary>
Public Class ViewSALTypedRowCollection
	Inherits Framework.Data.clsDataRowCollection

#Region " Constructors "

	Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)

		MyBase.New()
		F_Records = tprwcRecords

	End Sub

#End Region

#Region " Default Property "

	Public Default Shadows ReadOnly Property Item(ByVal intIndex As Integer) As ViewSALTypedRow
		Get
			' The index must be 0 to Count-1, else DataRowCollection throws; a row of another type
			' fails the cast.
			Return CType(F_Records(intIndex), ViewSALTypedRow)

		End Get
	End Property

#End Region

#Region " Public Methods "

	Private Overloads Sub Add(ByVal Record As ViewSALTypedRow)

		F_Records.Add(Record)

	End Sub

#End Region


End Class
