' Shows and edits one measurement row of a certificate dataset, either a new one or an existing
' one picked by id. Loaded finds or creates that row and shares it through dtrwMisurato;
' CaricaAttivita copies the row and its linked order into the text boxes. btnAttivita_Click lets
' the user pick an order not yet measured, then fills the previous and current progress values and
' the retentions, partly through CalcolaSALdaSIL. The LostFocus handlers write typed amounts back
' into the row, and btnOK_Click checks it with ValidaDati before copying the order's fields and
' closing.
Imports System.Windows
Imports TorreNex.Data

''' <summary>
''' Logica di connessione per SalMisuraWindow.xaml
''' </summary>
Partial Public Class SalMisuraWindow

    ''' <summary>
    ''' Exposes the same dataset the caller passed in, so the caller can read the rows this window
    ''' changed after the dialog closes.
    ''' </summary>
    Public ReadOnly Property dsCertificato As CertificatoDataSet
        Get
            Return _dsCertificato
        End Get
    End Property
    Private _dsCertificato As CertificatoDataSet

    ''' <summary>
    ''' Holds -1 for a new measurement until Loaded replaces it with the id of the row it creates.
    ''' </summary>
    Private _IDMisurato As Integer
    ''' <summary>
    ''' The row being edited; it is only set in Loaded, so every other method here expects Loaded to
    ''' have run first.
    ''' </summary>
    Private dtrwMisurato As MisuratoTypedRow

#Region "Costruttore"
    '$IDMisurato:id del misurato da modificare, -1 se non ancora creato
    Sub New(ByRef dsCertificato As CertificatoDataSet, Optional ByVal IDMisurato As Integer = -1)
        InitializeComponent()
        ' Keeps a reference to the caller's dataset rather than a copy, so rows added or changed
        ' here land in the caller's tables.
        _dsCertificato = dsCertificato
        _IDMisurato = IDMisurato
    End Sub
#End Region

#Region "Funzioni e procedure private"

    ''' <summary>
    ''' Returns current progress for one order from its SIL production rows up to the month of Data.
    ''' The net order value is the ceiling. It expects one Ordine row and one MacroOrdine row for
    ''' the id, and a missing one raises IndexOutOfRangeException at (0).
    ''' </summary>
    Private Function CalcolaSALdaSIL(ByVal IDOrdine As Integer, ByVal Data As DateTime) As Double
        ' Net value = ValoreOrdine + ValoreVariante − ValoreScorporo, with null variant or
        ' discount counted as zero; e.g. 1000 + 200 − 100 = 1100.
        Dim ValoreNettoOrdine As Double = 0
        Dim ValoreProduzione As Double
        Dim dtrwSIL As SILTypedRow
        With CType(_dsCertificato.TypedTables.Ordine.Select _
                       (_dsCertificato.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & IDOrdine)(0), OrdineTypedRow)
            'valore ordine:
            ValoreNettoOrdine = .TypedItems.ValoreOrdine
            If Not .IsNull.ValoreVariante() Then ValoreNettoOrdine = ValoreNettoOrdine + .TypedItems.ValoreVariante
            If Not .IsNull.ValoreScorporo() Then ValoreNettoOrdine = ValoreNettoOrdine - .TypedItems.ValoreScorporo
        End With
        'valore produzione a SIL:
        ValoreProduzione = 0
        'considera le sole produzioni fino al mese selezionato compreso
        For Each dtrwSIL In _dsCertificato.TypedTables.SIL.Select( _
            _dsCertificato.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName & " = " & IDOrdine, _
            _dsCertificato.TypedTables.SIL.TypedColumns.Data.ColumnName)
            ' The cutoff is day 1 of the month after Data, so every SIL row dated anywhere in
            ' Data's month counts. Rows come sorted by Data, so the first row past the cutoff ends
            ' the loop.
            If dtrwSIL.TypedItems.Data < Microsoft.VisualBasic.DateSerial(Data.Year, Data.Month, 1).AddMonths(1) Then
                ValoreProduzione = ValoreProduzione + dtrwSIL.TypedItems.Valore
            Else
                Exit For
            End If
        Next
        ' The ratio is applied only while production is below the net value. E.g. production 500
        ' against net 1100 with RapportoSALSIL 0.9 returns 450; production of 1100 or more is
        ' returned as is, without the ratio.
        If ValoreProduzione < ValoreNettoOrdine Then
            'abbattimento di spese generali e utili:
            ValoreProduzione = ValoreProduzione * _
                CType(_dsCertificato.TypedTables.MacroOrdine.Select(_dsCertificato.TypedTables.MacroOrdine.TypedColumns.IDMacroOrdine.ColumnName & " = " & _
                                                        CType(_dsCertificato.TypedTables.Ordine.Select(_dsCertificato.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & _
                                                                                           IDOrdine)(0), OrdineTypedRow).TypedItems.IDMacroOrdine)(0), _
                  MacroOrdineTypedRow).TypedItems.RapportoSALSIL
        End If
        ' With no SIL rows before the cutoff the result is 0.
        Return ValoreProduzione
    End Function

    ''' <summary>
    ''' Fills the form from dtrwMisurato. The order section is touched only when an order is set, so
    ''' on a new row those boxes keep whatever they already show.
    ''' </summary>
    Private Sub CaricaAttivita()
        If Not dtrwMisurato.IsNull.IDOrdine() Then
            Dim dtrwOrdine As OrdineTypedRow = _
                CType(_dsCertificato.TypedTables.Ordine.Select _
                          (_dsCertificato.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & dtrwMisurato.TypedItems.IDOrdine)(0), _
                      OrdineTypedRow)
            ' Missing descriptions leave their box unchanged, while missing amounts show as 0.00,
            ' so every amount box always holds a parseable number.
            With dtrwOrdine
                If Not .IsNull.DescrizioneItem() Then
                    txtDescrizioneItem.Text = .TypedItems.DescrizioneItem
                End If
                If Not .IsNull.DescrizioneSubitem1() Then
                    txtDescrizioneSubitem1.Text = .TypedItems.DescrizioneSubitem1
                End If
                If Not .IsNull.DescrizioneSubitem2() Then
                    txtDescrizioneSubitem2.Text = .TypedItems.DescrizioneSubitem2
                End If
                If Not .IsNull.Descrizione() Then
                    txtDescrizioneOrdine.Text = .TypedItems.Descrizione
                End If
                If Not .IsNull.ValoreOrdine() Then
                    txtValoreOrdine.Text = .TypedItems.ValoreOrdine.ToString("#,##0.00")
                Else
                    txtValoreOrdine.Text = 0.ToString("#,##0.00")
                End If
                If Not .IsNull.ValoreVariante() Then
                    txtValoreVariante.Text = .TypedItems.ValoreVariante.ToString("#,##0.00")
                Else
                    txtValoreVariante.Text = 0.ToString("#,##0.00")
                End If
                If Not .IsNull.ValoreScorporo() Then
                    txtValoreScorporo.Text = .TypedItems.ValoreScorporo.ToString("#,##0.00")
                Else
                    txtValoreScorporo.Text = 0.ToString("#,##0.00")
                End If
            End With
            dtrwOrdine = Nothing
        End If
        ' Every amount is shown as 0.00 when null. ValidaDati relies on this, because it converts
        ' txtSALPrecedente without testing whether it is numeric.
        With dtrwMisurato
            If Not .IsNull.SALPrecedente() Then
                txtSALPrecedente.Text = .TypedItems.SALPrecedente.ToString("#,##0.00")
            Else
                txtSALPrecedente.Text = 0.ToString("#,##0.00")
            End If
            If Not .IsNull.RitAccPrecedente() Then
                txtAccontoPrecedente.Text = .TypedItems.RitAccPrecedente.ToString("#,##0.00")
            Else
                txtAccontoPrecedente.Text = 0.ToString("#,##0.00")
            End If
            If Not .IsNull.SALAttuale() Then
                txtSALAttuale.Text = .TypedItems.SALAttuale.ToString("#,##0.00")
            Else
                txtSALAttuale.Text = 0.ToString("#,##0.00")
            End If
            If Not .IsNull.RitGaranzia() Then
                txtRitenutaGaranzia.Text = .TypedItems.RitGaranzia.ToString("#,##0.00")
            Else
                txtRitenutaGaranzia.Text = 0.ToString("#,##0.00")
            End If
            If Not .IsNull.RitAccAttuale() Then
                txtAccontoAttuale.Text = .TypedItems.RitAccAttuale.ToString("#,##0.00")
            Else
                txtAccontoAttuale.Text = 0.ToString("#,##0.00")
            End If
            If Not .IsNull.Deprezzamento() Then
                txtDeprezzamento.Text = .TypedItems.Deprezzamento.ToString("#,##0.00")
            Else
                txtDeprezzamento.Text = 0.ToString("#,##0.00")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure. It shows a warning and
    ''' puts focus on the field at fault, so at most one message appears per OK click.
    ''' </summary>
    Private Function ValidaDati() As Boolean
        ' A new row keeps IDOrdine null until an activity is chosen through btnAttivita_Click, so
        ' OK is refused until then.
        If dtrwMisurato.IsNull.IDOrdine() Then
            MessageBox.Show( _
                "Nessuna 'Attività/sub-attività' selezionata:" & ControlChars.NewLine & _
                "impossibile completare l'operazione.", _
                "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtDescrizioneItem.Focus()
            Return False
        ElseIf Not IsNumeric(txtSALAttuale.Text.Trim()) Then
            MessageBox.Show( _
                "Il 'SAL attuale' specificato non è valido:" & ControlChars.NewLine & _
                "impossibile completare l'operazione.", _
                "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtSALAttuale.Focus()
            Return False
        ElseIf CDbl(txtSALAttuale.Text.Trim()) <= CDbl(txtSALPrecedente.Text.Trim()) Then
            MessageBox.Show( _
                "Il 'SAL attuale' deve essere superiore al 'SAL precedente':" & ControlChars.NewLine & _
                "impossibile completare l'operazione.", _
                "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtSALAttuale.Focus()
            Return False
        ElseIf Not IsNumeric(txtAccontoAttuale.Text.Trim()) Then
            MessageBox.Show( _
                "La 'Riten. acconto' specificata non è valida:" & ControlChars.NewLine & _
                "impossibile completare l'operazione.", _
                "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtAccontoAttuale.Focus()
            Return False
        ElseIf Not IsNumeric(txtDeprezzamento.Text.Trim()) Then
            MessageBox.Show( _
                "Il 'Deprezzamento' specificato non è valido:" & ControlChars.NewLine & _
                "impossibile completare l'operazione.", _
                "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtDeprezzamento.Focus()
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region "Eventi"

    ''' <summary>
    ''' Sets up the edited row before anything else reads dtrwMisurato, then binds the header
    ''' canvases and fills the form.
    ''' </summary>
    Private Sub SalMisuraWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' Choosing an activity is only offered for a new measurement; when editing, the label
        ' shows instead. Hidden keeps the hidden control's layout space.
        btnAttivita.Visibility = IIf(_IDMisurato = -1, Visibility.Visible, Visibility.Hidden)
        lblAttivita.Visibility = IIf(Not _IDMisurato = -1, Visibility.Visible, Visibility.Hidden)

        If _IDMisurato = -1 Then
            ' The new row belongs to the certificate in the first Certificato row, so the dataset
            ' is expected to hold that certificate at index 0.
            dtrwMisurato = _
                CType(_dsCertificato.TypedTables.Misurato.NewRow(), MisuratoTypedRow)
            dtrwMisurato.TypedItems.IDCertificato = _dsCertificato.TypedTables.Certificato.TypedRows(0).TypedItems.IDCertificato
            ' Order and previous values start null and current amounts start at 0, so the form
            ' shows 0.00 and ValidaDati blocks saving until an order is picked.
            dtrwMisurato.SetNull.IDOrdine()
            dtrwMisurato.SetNull.SALPrecedente()
            dtrwMisurato.SetNull.RitAccPrecedente()
            dtrwMisurato.TypedItems.SALAttuale = 0
            dtrwMisurato.TypedItems.RitGaranzia = 0
            dtrwMisurato.TypedItems.RitAccAttuale = 0
            dtrwMisurato.TypedItems.Deprezzamento = 0
            ' The row goes into the table at once, before the user confirms, so its IDMisurato can
            ' be read back and used to exclude it from the activity filter.
            _dsCertificato.TypedTables.Misurato.Rows.Add(dtrwMisurato)
            _IDMisurato = dtrwMisurato.TypedItems.IDMisurato
        Else
            ' When editing, the id must match an existing row; otherwise indexing the empty result
            ' raises IndexOutOfRangeException.
            dtrwMisurato = CType(_dsCertificato.TypedTables.Misurato.Select( _
                                 _dsCertificato.TypedTables.Misurato.TypedColumns.IDMisurato.ColumnName & " = " & _IDMisurato)(0), _
                                 MisuratoTypedRow)
        End If

        cnvsMacroOrdine.DataContext = _dsCertificato.TypedTables.MacroOrdine
        cnvsCP.DataContext = _dsCertificato.TypedTables.Certificato

        CaricaAttivita()
    End Sub

    ''' <summary>
    ''' On valid data it copies the chosen order's descriptions and amounts into the measurement row
    ''' as a snapshot. Null order amounts are stored as 0, and null descriptions leave the row's
    ''' fields unchanged.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If ValidaDati() Then
            With CType(_dsCertificato.TypedTables.Ordine.Select _
                           (_dsCertificato.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & dtrwMisurato.TypedItems.IDOrdine)(0), _
                       OrdineTypedRow)
                If Not .IsNull.DescrizioneItem() Then
                    dtrwMisurato.TypedItems.DescrizioneItem = .TypedItems.DescrizioneItem
                End If
                If Not .IsNull.DescrizioneSubitem1() Then
                    dtrwMisurato.TypedItems.DescrizioneSubitem1 = .TypedItems.DescrizioneSubitem1
                End If
                If Not .IsNull.DescrizioneSubitem2() Then
                    dtrwMisurato.TypedItems.DescrizioneSubitem2 = .TypedItems.DescrizioneSubitem2
                End If
                If Not .IsNull.ValoreOrdine() Then
                    dtrwMisurato.TypedItems.ValoreOrdine = .TypedItems.ValoreOrdine
                Else
                    dtrwMisurato.TypedItems.ValoreOrdine = 0
                End If
                If Not .IsNull.ValoreVariante() Then
                    dtrwMisurato.TypedItems.ValoreVariante = .TypedItems.ValoreVariante
                Else
                    dtrwMisurato.TypedItems.ValoreVariante = 0
                End If
                If Not .IsNull.ValoreScorporo() Then
                    dtrwMisurato.TypedItems.ValoreScorporo = .TypedItems.ValoreScorporo
                Else
                    dtrwMisurato.TypedItems.ValoreScorporo = 0
                End If
            End With
            ' Moving focus away from the box being edited raises its LostFocus handler, which
            ' writes the typed amount into the row before the dialog closes.
            txtDataOrdine.Focus()
            txtNumeroOrdine.Focus()
            Me.DialogResult = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only closes with a false result; rows already added to or changed in the dataset are left as
    ''' they are here.
    ''' </summary>
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Offers only the orders not already used by another live measurement row of this dataset.
    ''' When the user picks one, the previous values, current progress and both retentions are
    ''' computed from it.
    ''' </summary>
    Private Sub btnAttivita_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim dtvAttivita As New DataView
        dtvAttivita.Table = _dsCertificato.TypedTables.Ordine
        Dim strElencoOrdini As String = ""
        ' Deleted rows and the row being edited are skipped, so the order already on this row
        ' stays selectable; e.g. other rows with orders 3 and 7 give the filter "IDOrdine NOT IN
        ' (3,7)".
        For Each dtrw As MisuratoTypedRow In _dsCertificato.TypedTables.Misurato.Rows
            If Not dtrw.RowState = DataRowState.Deleted AndAlso _
                   Not dtrw.TypedItems.IDMisurato = _IDMisurato Then
                strElencoOrdini = strElencoOrdini & _
                    IIf(strElencoOrdini = "", "", ",") & dtrw.TypedItems.IDOrdine.ToString
            End If
        Next
        ' With no other rows the list is empty and no filter is set, so every order is offered.
        If strElencoOrdini <> "" Then
            dtvAttivita.RowFilter = _dsCertificato.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " NOT IN (" & strElencoOrdini & ")"
        End If

        Dim SceltaAttivitaSalMisuraWin As New SceltaAttivitaSalMisuraWindow(dtvAttivita)
        If SceltaAttivitaSalMisuraWin.ShowDialog = True Then
            Dim dtrwOrdine As OrdineTypedRow = _
                CType(_dsCertificato.TypedTables.Ordine.Select _
                          (_dsCertificato.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & SceltaAttivitaSalMisuraWin.IDOrdine)(0), _
                      OrdineTypedRow)
            dtrwMisurato.TypedItems.IDOrdine = dtrwOrdine.TypedItems.IDOrdine
            ' The order's running SAL and advance become this measurement's previous values, with
            ' null read as 0.
            If Not dtrwOrdine.IsNull.SAL() Then
                dtrwMisurato.TypedItems.SALPrecedente = dtrwOrdine.TypedItems.SAL
            Else
                dtrwMisurato.TypedItems.SALPrecedente = 0
            End If
            If Not dtrwOrdine.IsNull.Acconto() Then
                dtrwMisurato.TypedItems.RitAccPrecedente = dtrwOrdine.TypedItems.Acconto
            Else
                dtrwMisurato.TypedItems.RitAccPrecedente = 0
            End If
            ' Current progress comes from production up to the certificate's date in the first
            ' Certificato row.
            dtrwMisurato.TypedItems.SALAttuale = _
                CalcolaSALdaSIL(dtrwMisurato.TypedItems.IDOrdine, _dsCertificato.TypedTables.Certificato.TypedRows(0).TypedItems.Data)
            ' Advance retention takes the same share of current progress as Acconto is of Totale
            ' in the first MacroOrdine row; e.g. 450 × 50 / 1000 = 22.5.
            dtrwMisurato.TypedItems.RitAccAttuale = dtrwMisurato.TypedItems.SALAttuale * _
                _dsCertificato.TypedTables.MacroOrdine.TypedRows(0).TypedItems.Acconto / _dsCertificato.TypedTables.MacroOrdine.TypedRows(0).TypedItems.Totale
            ' Guarantee retention treats Garanzia as a percentage; e.g. 450 / 100 × 5 = 22.5.
            dtrwMisurato.TypedItems.RitGaranzia = dtrwMisurato.TypedItems.SALAttuale / 100 * _
                _dsCertificato.TypedTables.MacroOrdine.TypedRows(0).TypedItems.Garanzia
            dtrwOrdine = Nothing
            CaricaAttivita()
        End If
        SceltaAttivitaSalMisuraWin = Nothing

    End Sub

    ''' <summary>
    ''' Empty text stores 0, and numeric text is converted on assignment and then redisplayed with
    ''' two decimals and group separators of the current culture. Non-numeric text beeps and keeps
    ''' focus here, leaving the row's previous value in place.
    ''' </summary>
    Private Sub txtAccontoAttuale_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If txtAccontoAttuale.Text.Trim() <> "" Then
            If IsNumeric(txtAccontoAttuale.Text.Trim()) Then
                dtrwMisurato.TypedItems.RitAccAttuale = txtAccontoAttuale.Text.Trim()
                txtAccontoAttuale.Text() = dtrwMisurato.TypedItems.RitAccAttuale.ToString("#,##0.00")
            Else
                Beep()
                txtAccontoAttuale.Focus()
            End If
        Else
            dtrwMisurato.TypedItems.RitAccAttuale = 0
            txtAccontoAttuale.Text() = dtrwMisurato.TypedItems.RitAccAttuale.ToString("#,##0.00")
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rules as the advance box: empty becomes 0, numbers are stored and
    ''' reformatted, and anything else beeps and keeps focus.
    ''' </summary>
    Private Sub txtDeprezzamento_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If txtDeprezzamento.Text.Trim() <> "" Then
            If IsNumeric(txtDeprezzamento.Text.Trim()) Then
                dtrwMisurato.TypedItems.Deprezzamento = txtDeprezzamento.Text.Trim()
                txtDeprezzamento.Text() = dtrwMisurato.TypedItems.Deprezzamento.ToString("#,##0.00")
            Else
                Beep()
                txtDeprezzamento.Focus()
            End If
        Else
            dtrwMisurato.TypedItems.Deprezzamento = 0
            txtDeprezzamento.Text() = dtrwMisurato.TypedItems.Deprezzamento.ToString("#,##0.00")
        End If

    End Sub
#End Region

End Class
