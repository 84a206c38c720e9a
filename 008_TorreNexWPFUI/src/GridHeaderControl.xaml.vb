' Builds the header row of a time grid, with one month label from the project's start month up to
' its delivery date. Setting Datasource calls Databind, which keeps the four static children of
' pnlDati and replaces everything after them. In its place it adds a collapsed "<<" marker at
' index 4, followed by the month cells. PosizioneScrollerOrizzontale then hides the leading month
' cells, and it needs Databind to have run first so that index 4 exists.
Imports System.Windows.Controls
Imports TorreNex.Data

Public Class GridHeaderControl

    Dim _Data As LavoriFinanziarioDataSet

    ''' <summary>
    ''' Both dates stay at 1/1/1900 until Databind finds a first Progetto row that has both
    ''' InizioLavori and Consegna.
    ''' </summary>
    Private _DataInizio As Date = #1/1/1900#
    Private _DataFine As Date = #1/1/1900#
    Private _PosizioneScrollerOrizzontale As Integer = 0

    Property Datasource As LavoriFinanziarioDataSet
        Get
            Return _Data
        End Get
        Set(ByVal value As LavoriFinanziarioDataSet)
            _Data = value
            ' Setting the datasource rebuilds the header straight away, so _Data must be assigned
            ' before Databind reads it.
            Databind()
        End Set
    End Property

    ReadOnly Property DataInizio As Date
        Get
            Return _DataInizio
        End Get
    End Property

    ReadOnly Property DataFine As Date
        Get
            Return _DataFine
        End Get
    End Property

    Public Property PosizioneScrollerOrizzontale As Integer
        Get
            Return _PosizioneScrollerOrizzontale
        End Get
        Set(value As Integer)
            _PosizioneScrollerOrizzontale = value
            'Nascondo tutti gli elementi leftmost a partire dalle statiche
            For i = 5 To pnlDati.Children.Count - 1
                If i - 5 < value Then
                    pnlDati.Children(i).Visibility = System.Windows.Visibility.Collapsed
                Else
                    pnlDati.Children(i).Visibility = System.Windows.Visibility.Visible
                End If
            Next
            ' The "<<" marker shows only when at least one month is scrolled out of view.
            If value = 0 Then
                pnlDati.Children(4).Visibility = System.Windows.Visibility.Collapsed
            Else
                pnlDati.Children(4).Visibility = System.Windows.Visibility.Visible
            End If
        End Set
    End Property

    Public Sub Databind()
        'Rimuove tutte le colonne dinamiche
        For i = pnlDati.Children.Count - 1 To 4 Step -1
            pnlDati.Children.RemoveAt(i)
        Next

        Dim lblCollapse = New GridCellControl
        lblCollapse.Valore = "<<"
        lblCollapse.Visibility = System.Windows.Visibility.Collapsed
        pnlDati.Children.Add(lblCollapse)

        'Verifico che ci siano elementi
        Dim Progetto As ProgettoTypedRow = Nothing
        ' If there are no Progetto rows or a date is null, only the marker is added, and
        ' DataInizio and DataFine keep their earlier values.
        If _Data.TypedTables.Progetto.Rows.Count > 0 Then
            'Aggiunge tutti i controlli per l'header
            Progetto = CType(_Data.TypedTables.Progetto.Rows(0), ProgettoTypedRow)
            If Not Progetto.IsNull.InizioLavori() And Not Progetto.IsNull.Consegna() Then
                _DataInizio = Progetto.TypedItems.InizioLavori
                _DataFine = Progetto.TypedItems.Consegna
                Dim d As Date = Progetto.TypedItems.InizioLavori
                ' Labels step by whole months while still before Consegna. A start on 15 January
                ' and a delivery on 10 April give Jan, Feb and Mar, because 15 April is not
                ' earlier than 10 April.
                Do While d < Progetto.TypedItems.Consegna
                    Dim td As New GridCellControl
                    td.Valore = d.ToString("MMM yyyy")
                    pnlDati.Children.Add(td)
                    d = d.AddMonths(1)
                Loop
            End If
        End If

    End Sub

End Class
