' Upgrades a project database's schema step by step, from a stored version number up to version
' 12, and supplies the table data access object for the Versione table. VersioneDataSetDA plugs
' into the DataSetDataAccess framework. Init points the inherited connection at the project
' connection string, and TableDA hands back a VersioneTableDA for the Versione table only.
' AggiornaVersione opens its own OleDb connection from that same string and runs, inside one
' transaction, every numbered migration block whose number exceeds the caller's current version.
' It rewrites the Versione row after each block and commits only when no block caught an error.
' The returned string is empty on success and holds an exception message otherwise.
Imports Framework.Data
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

''' <summary>
''' Data access for the data set that carries the Versione table; F_DatabaseConnection and
''' F_Parameter, read by the members below, come from the DataSetDataAccess base class.
''' </summary>
Public Class VersioneDataSetDA
	Inherits DataSetDataAccess

#Region "Inizializzazione"
	''' <summary>
	''' Permette di creare il DataSetDA.
	''' </summary>
	''' <param name="Data">DataSet da riempire.</param>
	''' <param name="Parameter">Parametri necessari per riempire il DataSet.</param>
	''' <remarks></remarks>
	Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
		' Passes both arguments straight to the base constructor. TableDA later accepts a Nothing
		' F_Parameter but casts any other value to VersioneDataSetBaseParameter.
		MyBase.New(Data, Parameter)

	End Sub
#End Region

#Region "Funzioni overridabili"

	''' <summary>
	''' Permette di inizializzare i parametri necessari per la connessione con il database.
	''' Utilizzato in Inizializza().
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub Init()
		' AggiornaVersione copies this connection string when it opens its own connection, so it
		' must be set before AggiornaVersione is called.
		F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
	End Sub

	''' <summary>
	''' Crea il TableDataAccess della tabella passata come argomento.
	''' </summary>
	''' <param name="Table">Tabella per cui creare il TableDataAccess</param>
	''' <returns>TableDataAccess creato</returns>
	''' <remarks></remarks>
	Protected Overrides Function TableDA(ByVal Table As BaseDataTable) As TableDataAccess
		' Only a table named Versione gets a data access object; any other table yields Nothing,
		' so callers must be ready for a Nothing result.
		If (Table.TableName = "Versione") Then
			' With no parameter, the table data access object is built with Nothing as its
			' Versione value.
			If F_Parameter Is Nothing Then
				Return New VersioneTableDA(Nothing)
			Else
				' CType throws InvalidCastException if F_Parameter is set but is not a
				' VersioneDataSetBaseParameter.
				Return New VersioneTableDA(CType(F_Parameter, VersioneDataSetBaseParameter).Versione)
			End If
		Else
			Return Nothing
		End If
	End Function
#End Region

#Region "Funzioni"
    ''' <summary>
    ''' Runs, in ascending order, the blocks whose number is greater than NumeroVersioneAttuale. A
    ''' database at version 7 gets blocks 8 through 12 and ends with Versione set to 12. The default
    ''' of -1 runs every block from 2 upward, and a value of 12 or more runs none and commits an
    ''' empty transaction. The blocks are cumulative, not alternatives, because each If is tested on
    ''' its own. The result is "" on success, otherwise the message of the last block that failed.
    ''' </summary>
    Public Function AggiornaVersione(Optional ByVal NumeroVersioneAttuale As Integer = -1) As String
        ' Each Catch overwrites this message, so if two blocks fail only the later message
        ' survives. Its emptiness alone decides commit versus rollback at the end.
        Dim errore As String = ""

        Dim cmd As New OleDbCommand
        ' A new connection is built from F_DatabaseConnection's connection string, so every
        ' migration command runs on a connection that this method opens and closes itself.
        cmd.Connection = New OleDbConnection(F_DatabaseConnection.ConnectionString)
        ' Open is outside any Try, so a failure to connect propagates to the caller as an
        ' exception instead of coming back in errore.
        cmd.Connection.Open()
        Dim trans As OleDbTransaction
        ' One transaction spans every block, so a failure in any block also rolls back the earlier
        ' blocks, including their Versione updates. OleDbCommand requires its Transaction to be
        ' set while its connection has a pending transaction, which is why it is assigned next.
        trans = cmd.Connection.BeginTransaction()
        cmd.Transaction = trans
        If NumeroVersioneAttuale < 2 Then
            Try

                ' A plain DROP VIEW throws if the view is absent. The rest of the block, including
                ' its Versione update, is then skipped, and the whole run ends in rollback.
                cmd.CommandText = "DROP VIEW ViewListSubItem1;"
                cmd.ExecuteNonQuery()
                ' ViewListSubItem1 puts a constant 0 in IdSubItem2 so that its rows line up column
                ' for column with ViewListSubItem2, which carries a real IDSubitem2.
                cmd.CommandText = "CREATE VIEW ViewListSubItem1 AS " +
                                  "SELECT Item.IDProgetto, Subitem1.IDItem, Subitem1.IDSubitem1, 0 AS IdSubItem2, Subitem1.CostoPrevisto, Subitem1.NonOrdinato " +
                                  "FROM Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DROP VIEW ViewListSubItem2;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "CREATE VIEW ViewListSubItem2 AS " +
                                  "SELECT Item.IDProgetto, Subitem1.IDItem, Subitem2.IDSubitem1, Subitem2.IDSubitem2, Subitem2.CostoPrevisto, Subitem2.NonOrdinato " +
                                  "FROM Item INNER JOIN (Subitem1 INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1) ON Item.IDItem = Subitem1.IDItem;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DROP VIEW ViewListNonOrdinato;"
                cmd.ExecuteNonQuery()
                ' ViewListNonOrdinato reads from ViewListSubItem, not from the two views just
                ' recreated, so that view has to be present in the database.
                cmd.CommandText = "CREATE VIEW ViewListNonOrdinato AS " +
                                  "SELECT ViewListSubItem.IDSubitem1, ViewListSubItem.IDSubitem2, ViewListSubItem.NonOrdinato AS ValoreNonOrdinato " +
                                  "FROM ViewListSubItem;"
                cmd.ExecuteNonQuery()
                ' Every block ends with this DELETE and INSERT pair, which leaves Versione with
                ' one row holding the block's number. If an earlier statement in the block throws,
                ' the pair is skipped and the row keeps the previous block's number.
                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (2);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Catching here lets later blocks still run on the same transaction. Their work is
                ' discarded by the final rollback anyway, and a later failure replaces this
                ' message.
                errore = ex.Message
            End Try
        End If
        If NumeroVersioneAttuale < 3 Then
            Try
                ' Adds a nullable per-row rate to OSM, which the views from block 4 onward use
                ' first when it is not Null. ADD COLUMN throws if the column already exists, which
                ' sends the whole run to rollback.
                cmd.CommandText = "ALTER TABLE OSM ADD COLUMN CUMODCalcoloOreStandard DOUBLE NULL;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (3);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If
        ' ViewACWPProgetto is recreated again in blocks 8 and 12, so after a run from an old
        ' version only the block 12 definition remains.
        If NumeroVersioneAttuale < 4 Then
            Try
                cmd.CommandText = "DROP VIEW ViewACWPProgetto;"
                cmd.ExecuteNonQuery()
                ' For each OSM row, Valore is multiplied by the first non-Null rate among OSM, the
                ' owning Subitem1 or Subitem2, and Progetto. For example, Valore 10 with a Null
                ' OSM rate, a Subitem1 rate of 25 and a Progetto rate of 30 gives 250. The first
                ' branch takes OSM rows joined through IDSubitem1, the second those joined through
                ' IDSubitem2. Only rows dated on or before the project's DataControllo count, and
                ' totals are grouped per project.
                cmd.CommandText = "CREATE VIEW ViewACWPProgetto " +
                                    "AS " +
                                    "SELECT IDProgetto, Sum(ValoreACWPOSM) AS TotaleACWP " +
                                    "FROM (" +
                                    "SELECT Progetto.IDProgetto, OSM.Valore * " +
                                    "IIf(OSM.CUMODCalcoloOreStandard Is Not Null," +
                                    "OSM.CUMODCalcoloOreStandard, " +
                                    "IIf(Subitem1.CUMODCalcoloOreStandard Is Not Null," +
                                    "Subitem1.CUMODCalcoloOreStandard, Progetto.CUModCalcoloOreStandard)) AS ValoreACWPOSM " +
                                    "FROM " +
                                    "((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) " +
                                    "INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) " +
                                    "INNER JOIN OSM ON Subitem1.IDSubitem1 = OSM.IDSubitem1 " +
                                    "WHERE(OSM.Data <= Progetto.DataControllo)" +
                                    "UNION " +
                                    "SELECT Progetto.IDProgetto, OSM.Valore * " +
                                    "IIf(OSM.CUMODCalcoloOreStandard Is Not Null," +
                                    "OSM.CUMODCalcoloOreStandard, " +
                                    "IIf(Subitem2.CUMODCalcoloOreStandard Is Not Null," +
                                    "Subitem2.CUMODCalcoloOreStandard, Progetto.CUModCalcoloOreStandard)) AS ValoreACWPOSM " +
                                    "FROM " +
                                    "(((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) " +
                                    "INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) " +
                                    "INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1) " +
                                    "INNER JOIN OSM ON Subitem2.IDSubitem2 = OSM.IDSubitem2 " +
                                    "WHERE(OSM.Data <= Progetto.DataControllo) " +
                                    ")AS A " +
                                    "GROUP BY IDProgetto;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (4);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If
        If NumeroVersioneAttuale < 5 Then
            Try
                ' Removes SIL rows that have no IDOrdine before SILCredito is introduced; these
                ' rows are gone for good once the transaction commits.
                cmd.CommandText = "DELETE FROM SIL WHERE IDOrdine IS NULL;"
                cmd.ExecuteNonQuery()
                ' Creazione tabella Credito SIL
                cmd.CommandText = "CREATE TABLE SILCredito(" +
                                    "IDSILCredito " +
                                    " AutoIncrement CONSTRAINT PKIDSILCredito PRIMARY KEY," +
                                    "Data " +
                                    " DateTime," +
                                    "IDSubitem1 Integer," +
                                    "IDSubitem2 Integer," +
                                    "Valore " +
                                    " Double," +
                                    "CONSTRAINT FKIDSubitem1 " +
                                    "FOREIGN KEY (IDSubitem1) " +
                                    "REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE," +
                                    "CONSTRAINT FKIDSubitem2 " +
                                    "FOREIGN KEY (IDSubitem2) " +
                                    "REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE" +
                                    ")"
                ' SILCredito gets an AutoIncrement key and two foreign keys with ON DELETE
                ' CASCADE, so deleting a Subitem1 or Subitem2 also deletes its credit rows.
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (5);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If
        ' This block builds on SILCredito, so the table must exist before it runs, either from
        ' block 5 in the same run or from an earlier upgrade.
        If NumeroVersioneAttuale < 6 Then
            Try
                ' ViewSpalmaturaSIL is dropped here and not recreated in this block.
                cmd.CommandText = "DROP VIEW ViewSpalmaturaSIL;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DROP VIEW ViewSpalmaturaSILInterno;"
                cmd.ExecuteNonQuery()
                ' Sums SILCredito values per date and subitem pair. Two credits of 100 and 50 for
                ' the same Subitem1, Subitem2 and date become one row with ValoreSIL 150.
                cmd.CommandText = "CREATE VIEW ViewSpalmaturaSILInterno " +
                                    "AS " +
                                    "SELECT Data, IDSubitem1, IDSubitem2, SUM(Valore) AS ValoreSIL " +
                                    "FROM SILCredito " +
                                    "GROUP BY Data, IDSubitem1, IDSubitem2;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DROP VIEW ViewSILProgetto;"
                cmd.ExecuteNonQuery()
                ' Totals per project the ValoreSIL of ViewSpalmaturaSILSoloEsterno rows dated up
                ' to DataControllo. Each row is linked to its project through Subitem1 and Item.
                cmd.CommandText = "CREATE VIEW ViewSILProgetto " +
                                  "AS " +
                                  "SELECT Progetto.IDProgetto, SUM(ViewSpalmaturaSILSoloEsterno.ValoreSIL) AS ValoreSIL " +
                                  "FROM ((ViewSpalmaturaSILSoloEsterno INNER JOIN Subitem1 ON ViewSpalmaturaSILSoloEsterno.IDSubitem1=Subitem1.IDSubitem1) " +
                                  "INNER JOIN Item ON Subitem1.IDItem=Item.IDItem) INNER JOIN Progetto ON Progetto.IDProgetto=Item.IDProgetto " +
                                  "WHERE ViewSpalmaturaSILSoloEsterno.Data<=Progetto.DataControllo " +
                                  "GROUP BY Progetto.IDProgetto;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (6);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If
        If NumeroVersioneAttuale < 7 Then
            Try
                ' The three new nullable columns take over from Valore, which is dropped below.
                ' The views rebuilt in block 8 add them together instead of reading Valore.
                cmd.CommandText = "ALTER TABLE OSM ADD COLUMN ACWPPersonale DOUBLE NULL;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "ALTER TABLE OSM ADD COLUMN ACWPMateriali DOUBLE NULL;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "ALTER TABLE OSM ADD COLUMN ACWPMacchine DOUBLE NULL;"
                cmd.ExecuteNonQuery()

                ' Block 8 has to follow this one, because it recreates ViewACWPProgetto, whose
                ' block 4 text multiplies OSM.Valore.
                cmd.CommandText = "ALTER TABLE OSM DROP COLUMN Valore;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (7);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If
        If NumeroVersioneAttuale < 8 Then
            Try
                ' Modifica Vista ViewACWPProgetto per utilizzo del nuovo campo ACWPOSM
                cmd.CommandText = "DROP VIEW ViewACWPProgetto;"
                cmd.ExecuteNonQuery()

                ' The three columns are added per row, so the row value is Null if any of them is
                ' Null. Sum skips Null values, so such a row adds nothing to TotaleACWP.
                cmd.CommandText = "CREATE VIEW ViewACWPProgetto " +
                                    "AS " +
                                    "SELECT A.IDProgetto, Sum(A.ValoreACWPOSM) AS TotaleACWP " +
                                    "FROM ( " +
                                    "SELECT Progetto.IDProgetto, OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine AS ValoreACWPOSM " +
                                    "FROM ((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN OSM ON Subitem1.IDSubitem1 = OSM.IDSubitem1 " +
                                    "WHERE (OSM.Data <= Progetto.DataControllo) " +
                                    "UNION " +
                                    "SELECT Progetto.IDProgetto, OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine AS ValoreACWPOSM " +
                                    "FROM (((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1) INNER JOIN OSM ON Subitem2.IDSubitem2 = OSM.IDSubitem2 " +
                                    "WHERE(OSM.Data <= Progetto.DataControllo) " +
                                    ") AS A " +
                                    "GROUP BY A.IDProgetto;"
                cmd.ExecuteNonQuery()

                ' Modifica Vista ViewOSMProgetto per utilizzo del nuovo campo ACWPOSM
                cmd.CommandText = "DROP VIEW ViewOSMProgetto;"
                cmd.ExecuteNonQuery()

                ' ValoreOSMInterno divides each OSM row's ACWPPersonale by the first non-Null rate
                ' among OSM, the subitem and Progetto. ValoreOSMEsterno takes the SIL sum up to
                ' DataControllo, divides it by K, multiplies by Mod/100 and divides by the rate,
                ' with each factor falling back from the subitem to Progetto. For example, SIL
                ' 1000, K 2, Mod 50 and rate 25 give 1000/2 = 500, then 500 * 0.5 = 250, then
                ' 250/25 = 10. TotaleOSM counts a Null sum as 0.
                cmd.CommandText = "CREATE VIEW ViewOSMProgetto " +
                                  "AS " +
                                  "SELECT IDProgetto, (IIF(SUM(ValoreOSMInterno) IS NULL, 0, SUM(ValoreOSMInterno)) + IIF(SUM(ValoreOSMEsterno) IS NULL, 0, SUM(ValoreOSMEsterno))) AS TotaleOSM " +
                                  "FROM (SELECT Progetto.IDProgetto, " +
                                  "Subitem1.IDSubitem1, " +
                                  "NULL AS IDSubitem2, " +
                                  "Subitem1.Descrizione, " +
                                  "(SELECT SUM(OSM.ACWPPersonale / IIF(OSM.CUModCalcoloOreStandard IS NOT NULL, OSM.CUModCalcoloOreStandard ,IIF(Subitem1.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard ,Subitem1.CUModCalcoloOreStandard))) " +
                                  "FROM OSM " +
                                  "WHERE OSM.IDSubitem1 = Subitem1.IDSubitem1 " +
                                  "AND OSM.IDSubitem2 IS NULL " +
                                  "AND OSM.Data <= Progetto.DataControllo ) " +
                                  "AS ValoreOSMInterno, " +
                                  "(((SELECT SUM(ViewSpalmaturaSILSoloEsterno.ValoreSIL) " +
                                  "FROM ViewSpalmaturaSILSoloEsterno " +
                                  "WHERE ViewSpalmaturaSILSoloEsterno.IDSubitem1 = Subitem1.IDSubitem1 " +
                                  "AND ViewSpalmaturaSILSoloEsterno.IDSubitem2 IS NULL " +
                                  "AND ViewSpalmaturaSILSoloEsterno.Data <= Progetto.DataControllo )  / IIF(Subitem1.KCalcoloOreStandard IS NULL, Progetto.KCalcoloOreStandard ,Subitem1.KCalcoloOreStandard)) * (IIF(Subitem1.ModCalcoloOreStandard IS NULL, Progetto.ModCalcoloOreStandard ,Subitem1.ModCalcoloOreStandard) / 100)) / " +
                                  "IIF(Subitem1.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard ,Subitem1.CUModCalcoloOreStandard) " +
                                  "AS ValoreOSMEsterno " +
                                  "FROM (Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto " +
                                  "UNION " +
                                  "SELECT Progetto.IDProgetto,Subitem1.IDSubitem1, " +
                                  "Subitem2.IDSubitem2, " +
                                  "Subitem2.Descrizione, " +
                                  "(SELECT SUM(OSM.ACWPPersonale / IIF(OSM.CUModCalcoloOreStandard IS NOT NULL, OSM.CUModCalcoloOreStandard ,IIF(Subitem2.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard ,Subitem2.CUModCalcoloOreStandard))) " +
                                  "FROM OSM " +
                                  "WHERE OSM.IDSubitem1 = Subitem2.IDSubitem1 " +
                                  "AND OSM.IDSubitem2 = Subitem2.IDSubitem2 " +
                                  "AND OSM.Data <= Progetto.DataControllo ) " +
                                  "AS ValoreOSMInterno," +
                                  "(((SELECT SUM(ViewSpalmaturaSILSoloEsterno.ValoreSIL) " +
                                  "FROM ViewSpalmaturaSILSoloEsterno " +
                                  "WHERE ViewSpalmaturaSILSoloEsterno.IDSubitem1 = Subitem2.IDSubitem1 " +
                                  "AND ViewSpalmaturaSILSoloEsterno.IDSubitem2 = Subitem2.IDSubitem2 " +
                                  "AND ViewSpalmaturaSILSoloEsterno.Data <= Progetto.DataControllo )  / IIF(Subitem2.KCalcoloOreStandard IS NULL, Progetto.KCalcoloOreStandard ,Subitem2.KCalcoloOreStandard)) * (IIF(Subitem2.ModCalcoloOreStandard IS NULL, Progetto.ModCalcoloOreStandard ,Subitem2.ModCalcoloOreStandard) / 100)) / " +
                                  "IIF(Subitem2.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard ,Subitem2.CUModCalcoloOreStandard) " +
                                  "AS ValoreOSMEsterno " +
                                  "FROM ((Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " +
                                  "INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) " +
                                  "INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto ) " +
                                  " AS A GROUP BY IDProgetto; "
                cmd.ExecuteNonQuery()

                ' Modifica Vista ViewItemCostiInterni per utilizzo del nuovo campo ACWPOSM
                cmd.CommandText = "DROP VIEW ViewItemCostiInterni;"
                cmd.ExecuteNonQuery()
                ' CI sums all three OSM columns for each subitem with no DataControllo date
                ' filter. A subitem whose effective rate (the subitem value, else the Progetto
                ' value) equals 0 is left out of its item's total.
                cmd.CommandText = "CREATE VIEW ViewItemCostiInterni " +
                    "AS " +
                    "SELECT IDItem, SUM(CI) AS CostiInterni " +
                    "FROM (SELECT Item.IDItem, Subitem1.IDSubitem1, NULL AS IDSubitem2, " +
                    "(SELECT SUM(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) FROM OSM WHERE (OSM.IDSubitem1=Subitem1.IDSubitem1) AND (OSM.IDSubitem2 IS NULL)) AS CI " +
                    "FROM (Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto " +
                    "WHERE IIF(Subitem1.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard ,Subitem1.CUModCalcoloOreStandard) <> 0 " +
                    "UNION " +
                    "SELECT Item.IDItem, Subitem1.IDSubitem1, Subitem2.IDSubitem2, " +
                    "(SELECT SUM(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) FROM OSM WHERE (OSM.IDSubitem1=Subitem2.IDSubitem1) AND (OSM.IDSubitem2=Subitem2.IDSubitem2)) AS CI " +
                    "FROM ((Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto " +
                    "WHERE IIF(Subitem2.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard ,Subitem2.CUModCalcoloOreStandard) <> 0 )  AS A GROUP BY IDItem;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (8);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If
        If NumeroVersioneAttuale < 9 Then
            Try
                ' Eliminazione Righe OSM
                cmd.CommandText = "DELETE FROM OSM;"
                ' Empties OSM entirely, so every stored OSM row, including values in the columns
                ' added by block 7, is deleted once the transaction commits.
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (9);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If

        If NumeroVersioneAttuale < 10 Then
            Try
                ' Correzione vista per calcolo SIL
                cmd.CommandText = "DROP VIEW ViewSILProgetto;"
                cmd.ExecuteNonQuery()

                ' ViewSILProgetto now sums ViewSpalmaturaSILInterno, which is built from
                ' SILCredito, instead of ViewSpalmaturaSILSoloEsterno. Credit rows reach a project
                ' only through their IDSubitem1, and only dates up to DataControllo count.
                cmd.CommandText = "CREATE VIEW ViewSILProgetto " +
                                    "AS " +
                                    "SELECT Progetto.IDProgetto, Sum(ViewSpalmaturaSILInterno.ValoreSIL) AS ValoreSIL " +
                                    "FROM (Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN (ViewSpalmaturaSILInterno INNER JOIN Subitem1 ON ViewSpalmaturaSILInterno.IDSubitem1 = Subitem1.IDSubitem1) ON Item.IDItem = Subitem1.IDItem " +
                                    "WHERE (ViewSpalmaturaSILInterno.[Data] <= Progetto.DataControllo) " +
                                    "GROUP BY Progetto.IDProgetto;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (10);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If

        If NumeroVersioneAttuale < 11 Then
            Try
                ' Modifica SILCumulato

                cmd.CommandText = "DROP VIEW ViewItemSILCumulato;"
                cmd.ExecuteNonQuery()

                ' Block 12 drops and replaces this view, so when both blocks run this definition
                ' exists only inside the transaction. Each branch yields either an OSM value or a
                ' SIL value with the other set to 0, and the outer query sums both per item,
                ' counting a Null sum as 0.
                cmd.CommandText = "CREATE VIEW ViewItemSILCumulato " +
                                    "AS " +
                                    "SELECT A.IDItem, IIF(SUM(ValoreACWPDaSIL) IS NULL, 0, SUM(ValoreACWPDaSIL)) + IIF(SUM(ValoreACWPOSM) IS NULL,0 , SUM(ValoreACWPOSM)) AS SILCumulato " +
                                    "FROM ( " +
                                    "SELECT Item.IDItem, IIf(IsNull(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine),0,OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) AS ValoreACWPOSM, " +
                                    "0 AS ValoreACWPDaSIL " +
                                    "FROM ((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN OSM ON Subitem1.IDSubitem1 = OSM.IDSubitem1 " +
                                    "WHERE (OSM.Data <= Progetto.DataControllo) " +
                                    "UNION " +
                                    "SELECT Item.IDItem, IIf(IsNull(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine),0,OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) AS ValoreACWPOSM, " +
                                    "0 AS ValoreACWPDaSIL " +
                                    "FROM (((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1) INNER JOIN OSM ON Subitem2.IDSubitem2 = OSM.IDSubitem2 " +
                                    "WHERE(OSM.Data <= Progetto.DataControllo) " +
                                    "UNION " +
                                    "SELECT Item.IDItem, 0 AS ValoreACWPOSM, " +
                                    "(SELECT SUM(SIL.Valore) FROM SIL WHERE SIL.IDSubitem1 = Subitem1.IDSubitem1 AND SIL.IDSubitem2 IS NULL AND SIL.Data <= Progetto.DataControllo AND SIL.IDOrdine IS NOT NULL) AS ValoreACWPDaSIL " +
                                    "FROM (Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto " +
                                    "UNION " +
                                    "SELECT Item.IDItem, 0 AS ValoreACWPOSM, " +
                                    "(SELECT SUM(SIL.Valore) FROM SIL WHERE SIL.IDSubitem1 = Subitem2.IDSubitem1 AND SIL.IDSubitem2 = Subitem2.IDSubitem2 AND SIL.Data <= Progetto.DataControllo AND SIL.IDOrdine IS NOT NULL) AS ValoreACWPDaSIL " +
                                    "FROM ((Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto " +
                                    ") A GROUP BY  A.IDItem;"
                cmd.ExecuteNonQuery()


                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (11);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If

        ' This block replaces both views that feed on OSM and SIL totals, ViewItemSILCumulato and
        ' ViewACWPProgetto.
        If NumeroVersioneAttuale < 12 Then
            Try
                ' Modifica Vista ViewItemSILCumulato per utilizzo del nuovo campo ACWPOSM
                cmd.CommandText = "DROP VIEW ViewItemSILCumulato;"
                cmd.ExecuteNonQuery()

                ' The four branches are OSM on Subitem2, OSM on Subitem1 only, SIL on Subitem2,
                ' and SIL on Subitem1 only. The OSM.IDSubitem2 IS NULL filter keeps an OSM row
                ' tied to a Subitem2 from also counting under its Subitem1. Tipo, the subitem IDs
                ' and Data make rows from different branches, subitems or dates distinct, and
                ' UNION ALL keeps identical rows as well. For example, with OSM 40 + 60
                ' and SIL 100 for one item, SILCumulato is 200.
                cmd.CommandText = "CREATE VIEW ViewItemSILCumulato " +
                    "AS " +
                    "SELECT A.IDItem, IIf(Sum(ValoreACWPDaSIL) Is Null,0,Sum(ValoreACWPDaSIL))+IIf(Sum(ValoreACWPOSM) Is Null,0,Sum(ValoreACWPOSM)) AS SILCumulato " +
                    "FROM ( " +
                    "	SELECT " +
                    "		1 as Tipo, Item.IDItem, Subitem1.IDSubitem1, Subitem2.IDSubitem2, OSM.Data, " +
                    "		IIf(IsNull(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine),0,OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) AS ValoreACWPOSM, " +
                    "		0 AS ValoreACWPDaSIL " +
                    "	FROM " +
                    "		(((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) " +
                    "		INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) " +
                    "		INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1) " +
                    "		INNER JOIN OSM ON Subitem2.IDSubitem2 = OSM.IDSubitem2 " +
                    "	WHERE (OSM.Data <= Progetto.DataControllo) UNION ALL " +
                    "	SELECT " +
                    "		2 as Tipo, Item.IDItem, Subitem1.IDSubitem1, NULL AS IDSubitem2, OSM.Data, " +
                    "		IIf(IsNull(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine),0,OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) AS ValoreACWPOSM, " +
                    "		0 AS ValoreACWPDaSIL " +
                    "	FROM " +
                    "		((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) " +
                    "		INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) " +
                    "		INNER JOIN OSM ON Subitem1.IDSubitem1 = OSM.IDSubitem1 " +
                    "	WHERE " +
                    "		(OSM.Data <= Progetto.DataControllo) AND (OSM.IDSubitem2 IS NULL) UNION ALL " +
                    "	SELECT " +
                    "		3 as Tipo, Item.IDItem, Subitem1.IDSubitem1, Subitem2.IDSubitem2, NULL AS Data, " +
                    "		0 AS ValoreACWPOSM, " +
                    "		(SELECT SUM(SIL.Valore) FROM SIL WHERE SIL.IDSubitem1 = Subitem2.IDSubitem1 AND SIL.IDSubitem2 = Subitem2.IDSubitem2 AND SIL.Data <= Progetto.DataControllo AND SIL.IDOrdine IS NOT NULL) AS ValoreACWPDaSIL " +
                    "	FROM " +
                    "		((Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " +
                    "		INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) " +
                    "		INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto UNION ALL " +
                    "	SELECT " +
                    "		4 as Tipo, Item.IDItem, Subitem1.IDSubitem1, NULL AS IDSubitem2, NULL AS Data, " +
                    "		0 AS ValoreACWPOSM, " +
                    "		(SELECT SUM(SIL.Valore) FROM SIL WHERE SIL.IDSubitem1 = Subitem1.IDSubitem1 AND SIL.IDSubitem2 IS NULL AND SIL.Data <= Progetto.DataControllo AND SIL.IDOrdine IS NOT NULL) AS ValoreACWPDaSIL " +
                    "	FROM " +
                    "		(Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem) " +
                    "		INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto " +
                    ")  AS A GROUP BY A.IDItem;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DROP VIEW ViewACWPProgetto;"
                cmd.ExecuteNonQuery()
                ' ViewACWPProgetto now keeps only the two OSM branches of ViewItemSILCumulato,
                ' grouped by project instead of by item. ValoreACWPDaSIL is always 0 here, so
                ' TotaleACWP is the OSM sum alone. IIf(IsNull(...)) turns a row with any Null
                ' column into 0: Personale 10, Materiali Null and Macchine 5 give 0, not 15.
                cmd.CommandText = "CREATE VIEW ViewACWPProgetto " +
                    "AS " +
                    "SELECT A.IDProgetto, IIf(Sum(ValoreACWPDaSIL) Is Null,0,Sum(ValoreACWPDaSIL))+IIf(Sum(ValoreACWPOSM) Is Null,0,Sum(ValoreACWPOSM)) AS TotaleACWP " +
                    "FROM ( " +
                    "	SELECT " +
                    "		1 as Tipo, Progetto.IDProgetto, Subitem1.IDSubitem1, Subitem2.IDSubitem2, OSM.Data, " +
                    "		IIf(IsNull(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine),0,OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) AS ValoreACWPOSM, " +
                    "		0 AS ValoreACWPDaSIL " +
                    "	FROM " +
                    "		(((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) " +
                    "		INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) " +
                    "		INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1) " +
                    "		INNER JOIN OSM ON Subitem2.IDSubitem2 = OSM.IDSubitem2 " +
                    "	WHERE (OSM.Data <= Progetto.DataControllo) UNION ALL " +
                    "	SELECT " +
                    "		2 as Tipo, Progetto.IDProgetto, Subitem1.IDSubitem1, NULL AS IDSubitem2, OSM.Data, " +
                    "		IIf(IsNull(OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine),0,OSM.ACWPPersonale + OSM.ACWPMateriali + OSM.ACWPMacchine) AS ValoreACWPOSM, " +
                    "		0 AS ValoreACWPDaSIL " +
                    "	FROM " +
                    "		((Progetto INNER JOIN Item ON Progetto.IDProgetto = Item.IDProgetto) " +
                    "		INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) " +
                    "		INNER JOIN OSM ON Subitem1.IDSubitem1 = OSM.IDSubitem1 " +
                    "	WHERE " +
                    "		(OSM.Data <= Progetto.DataControllo) AND (OSM.IDSubitem2 IS NULL) " +
                    ")  AS A GROUP BY A.IDProgetto;"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "DELETE FROM Versione;"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO Versione (NumeroVersione) VALUES (12);"
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                errore = ex.Message
            End Try
        End If

        ' An empty errore means every block that ran completed, so the transaction is committed.
        ' Otherwise it is rolled back and the Versione row stays as it was before the call.
        If errore <> "" Then
            trans.Rollback()
        Else
            trans.Commit()
        End If
        ' Closes only the connection opened above; F_DatabaseConnection supplied just its
        ' connection string.
        cmd.Connection.Close()
        cmd = Nothing
        ' Callers tell a committed upgrade ("") from a rolled-back one (any other text) by this
        ' value alone.
        Return errore
    End Function

#End Region

End Class
