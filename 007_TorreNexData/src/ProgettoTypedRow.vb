' Wraps one row of the Progetto table in four helper views that all act on the same DataRow: a
' typed view that reads and writes each column with its .NET type, an untyped view that passes
' Object values straight through, a view that tests columns for DBNull and one that writes DBNull
' into them. InizializzaOggetti builds all four with the row itself as their record and stores
' them in base-class fields, which the four read-only properties cast back to their concrete
' types. The typed and untyped views find columns through the owning ProgettoTable's TypedColumns,
' while the null views index the row by column-name strings.
Option Strict Off
''' <summary>
''' Row class for the Progetto table. Callers reach the column data only through the four view
''' properties below, each of which returns one helper object that is bound to this same row, so a
''' value written through one view is seen at once by the others.
''' </summary>
Public Class ProgettoTypedRow
    Inherits Framework.Data.clsDataRow
    
    ''' <summary>
    ''' Friend, so only code in this assembly can create the row; the DataRowBuilder is handed
    ''' unchanged to the base constructor, which is how a DataTable builds the rows it owns.
    ''' </summary>
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub
    
    ''' <summary>
    ''' Casts the base-class field F_TypedRow back to the typed view. If InizializzaOggetti has not
    ''' yet assigned the field, CType of Nothing returns Nothing; if an override stored an object of
    ''' an unrelated type, this cast throws InvalidCastException at run time, which Option Strict
    ''' Off does not catch at compile time.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As ProgettoTypedRowItems
        Get
            Return CType(F_TypedRow,ProgettoTypedRowItems)
        End Get
    End Property
    
    ''' <summary>
    ''' Same pattern as TypedItems but for F_NoTypedRow. This view hands values back as Object, so
    ''' DBNull values reach the caller unchanged instead of being converted.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As ProgettoNoTypedRowItems
        Get
            Return CType(F_NoTypedRow,ProgettoNoTypedRowItems)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the view whose functions report, column by column, whether the stored value is
    ''' DBNull. It reads the same row that the typed and untyped views write.
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As ProgettoIsNull
        Get
            Return CType(F_IsNullItem,ProgettoIsNull)
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the view whose subs write DBNull into single columns. It is the only view here that
    ''' clears a field without the caller supplying DBNull itself.
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As ProgettoSetNull
        Get
            Return CType(F_SetNullItem,ProgettoSetNull)
        End Get
    End Property
    
    ''' <summary>
    ''' Builds the four views and stores them in the base-class fields that the properties above
    ''' read. Each view receives Me as its record, so all four share this one row. An override must
    ''' fill all four fields with objects of these types or types derived from them, or the matching
    ''' property cast fails.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ProgettoTypedRow.ProgettoTypedRowItems(Me)
        F_NoTypedRow = New ProgettoTypedRow.ProgettoNoTypedRowItems(Me)
        F_IsNullItem = New ProgettoTypedRow.ProgettoIsNull(Me)
        F_SetNullItem = New ProgettoTypedRow.ProgettoSetNull(Me)
    End Sub
    
    ''' <summary>
    ''' Null-test view for the Progetto columns. Every function looks the column up by its name
    ''' string rather than by the DataColumn object, so renaming a column in the table breaks these
    ''' lookups at run time, not at compile time. IDProgetto has no function here.
    ''' </summary>
    Public Class ProgettoIsNull
        Inherits Framework.Data.DataRowIsNullItem
        
        ''' <summary>
        ''' Binds the view to the given row; every function reads F_Record, so this is the
        ''' constructor the row uses in InizializzaOggetti.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        ''' <summary>
        ''' Creates the view with no row passed to the base constructor; the functions below all
        ''' read F_Record.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        ''' <summary>
        ''' IsDBNull returns True only when the stored value is DBNull, so an empty string or a zero
        ''' still counts as not null. If the table has no column with this name, the DataRow indexer
        ''' throws ArgumentException.
        ''' </summary>
        Public Overridable Function ModelloBase() As Boolean
            Return IsDBNull(F_Record("ModelloBase"))
        End Function
        
        ''' <summary>
        ''' String column; an empty code "" returns False here, because only DBNull counts as null.
        ''' </summary>
        Public Overridable Function CodiceCommessa() As Boolean
            Return IsDBNull(F_Record("CodiceCommessa"))
        End Function
        
        Public Overridable Function Intestazione() As Boolean
            Return IsDBNull(F_Record("Intestazione"))
        End Function
        
        Public Overridable Function Progetto() As Boolean
            Return IsDBNull(F_Record("Progetto"))
        End Function
        
        Public Overridable Function Luogo() As Boolean
            Return IsDBNull(F_Record("Luogo"))
        End Function
        
        Public Overridable Function Redattore() As Boolean
            Return IsDBNull(F_Record("Redattore"))
        End Function
        
        Public Overridable Function Cantiere() As Boolean
            Return IsDBNull(F_Record("Cantiere"))
        End Function
        
        ''' <summary>
        ''' Date column. Checking this before reading the typed AggiornatoIl property lets the
        ''' caller tell a missing date apart from whatever value the typed getter returns for it.
        ''' </summary>
        Public Overridable Function AggiornatoIl() As Boolean
            Return IsDBNull(F_Record("AggiornatoIl"))
        End Function
        
        Public Overridable Function ApprovazioneBudget() As Boolean
            Return IsDBNull(F_Record("ApprovazioneBudget"))
        End Function
        
        Public Overridable Function IndicizzazioneBudget() As Boolean
            Return IsDBNull(F_Record("IndicizzazioneBudget"))
        End Function
        
        Public Overridable Function ConcessioneEdilizia() As Boolean
            Return IsDBNull(F_Record("ConcessioneEdilizia"))
        End Function
        
        Public Overridable Function InizioLavori() As Boolean
            Return IsDBNull(F_Record("InizioLavori"))
        End Function
        
        Public Overridable Function Agibilita() As Boolean
            Return IsDBNull(F_Record("Agibilita"))
        End Function
        
        Public Overridable Function Consegna() As Boolean
            Return IsDBNull(F_Record("Consegna"))
        End Function
        
        ''' <summary>
        ''' Numeric column. A stored 0 returns False, so this is the way to tell "no value" apart
        ''' from zero before the typed getter converts the field to Double.
        ''' </summary>
        Public Overridable Function KCalcoloOreStandard() As Boolean
            Return IsDBNull(F_Record("KCalcoloOreStandard"))
        End Function
        
        Public Overridable Function ModCalcoloOreStandard() As Boolean
            Return IsDBNull(F_Record("ModCalcoloOreStandard"))
        End Function
        
        Public Overridable Function CUModCalcoloOreStandard() As Boolean
            Return IsDBNull(F_Record("CUModCalcoloOreStandard"))
        End Function
        
        Public Overridable Function ModificaMacroAttivita() As Boolean
            Return IsDBNull(F_Record("ModificaMacroAttivita"))
        End Function
        
        Public Overridable Function DataControllo() As Boolean
            Return IsDBNull(F_Record("DataControllo"))
        End Function
        
        ''' <summary>
        ''' Binary column; an empty byte array still returns False, since only DBNull is treated as
        ''' null.
        ''' </summary>
        Public Overridable Function Logo() As Boolean
            Return IsDBNull(F_Record("Logo"))
        End Function
        
        Public Overridable Function PercentualeUtileLordo() As Boolean
            Return IsDBNull(F_Record("PercentualeUtileLordo"))
        End Function
        
        Public Overridable Function PercentualeCostiIndiretti() As Boolean
            ' Last column test in this view; like the others it addresses the field by name, so
            ' the string must match the table's column name exactly.
            Return IsDBNull(F_Record("PercentualeCostiIndiretti"))
        End Function
    End Class
    
    '''<summary>
    '''Gestisce l'impostazione a null dei campi della tabella Progetto
    '''</summary>
    Public Class ProgettoSetNull
        Inherits Framework.Data.DataRowSetNullItem
        
        ''' <summary>
        ''' Binds the view to the row whose fields its subs clear; InizializzaOggetti passes the
        ''' outer row here.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        ''' <summary>
        ''' Creates the view with no row passed to the base constructor; every sub below writes
        ''' through F_Record.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''Imposta il campo ModelloBase a null
        '''</summary>
        Public Overridable Sub ModelloBase()
            ' Writes DBNull.Value into the column found by name. If the column does not allow
            ' nulls, the DataRow throws NoNullAllowedException; after a successful call
            ' IsNull.ModelloBase returns True.
            F_Record("ModelloBase") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo CodiceCommessa a null
        '''</summary>
        Public Overridable Sub CodiceCommessa()
            ' Clears the commessa code by name. Afterwards the untyped CodiceCommessa property
            ' returns DBNull rather than Nothing or an empty string.
            F_Record("CodiceCommessa") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Intestazione a null
        '''</summary>
        Public Overridable Sub Intestazione()
            F_Record("Intestazione") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Progetto a null
        '''</summary>
        Public Overridable Sub Progetto()
            F_Record("Progetto") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Luogo a null
        '''</summary>
        Public Overridable Sub Luogo()
            F_Record("Luogo") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Redattore a null
        '''</summary>
        Public Overridable Sub Redattore()
            F_Record("Redattore") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Cantiere a null
        '''</summary>
        Public Overridable Sub Cantiere()
            F_Record("Cantiere") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo AggiornatoIl a null
        '''</summary>
        Public Overridable Sub AggiornatoIl()
            ' Like every sub here it changes the row's current value only; the row's state changes
            ' as for any other DataRow assignment, so the change is pending until the table's
            ' changes are accepted.
            F_Record("AggiornatoIl") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo ApprovazioneBudget a null
        '''</summary>
        Public Overridable Sub ApprovazioneBudget()
            F_Record("ApprovazioneBudget") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo IndicizzazioneBudget a null
        '''</summary>
        Public Overridable Sub IndicizzazioneBudget()
            F_Record("IndicizzazioneBudget") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo ConcessioneEdilizia a null
        '''</summary>
        Public Overridable Sub ConcessioneEdilizia()
            F_Record("ConcessioneEdilizia") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo InizioLavori a null
        '''</summary>
        Public Overridable Sub InizioLavori()
            F_Record("InizioLavori") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Agibilita a null
        '''</summary>
        Public Overridable Sub Agibilita()
            F_Record("Agibilita") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Consegna a null
        '''</summary>
        Public Overridable Sub Consegna()
            F_Record("Consegna") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo KCalcoloOreStandard a null
        '''</summary>
        Public Overridable Sub KCalcoloOreStandard()
            ' Clears the numeric coefficient; a later IsNull.KCalcoloOreStandard call returns
            ' True, while a stored 0 would have returned False.
            F_Record("KCalcoloOreStandard") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo ModCalcoloOreStandard a null
        '''</summary>
        Public Overridable Sub ModCalcoloOreStandard()
            F_Record("ModCalcoloOreStandard") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo CUModCalcoloOreStandard a null
        '''</summary>
        Public Overridable Sub CUModCalcoloOreStandard()
            F_Record("CUModCalcoloOreStandard") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo ModificaMacroAttivita a null
        '''</summary>
        Public Overridable Sub ModificaMacroAttivita()
            F_Record("ModificaMacroAttivita") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo DataControllo a null
        '''</summary>
        Public Overridable Sub DataControllo()
            F_Record("DataControllo") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo Logo a null
        '''</summary>
        Public Overridable Sub Logo()
            ' Clears the binary column by writing DBNull; a later IsNull.Logo call returns True,
            ' while an empty byte array would have returned False.
            F_Record("Logo") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo PercentualeUtileLordo a null
        '''</summary>
        Public Overridable Sub PercentualeUtileLordo()
            F_Record("PercentualeUtileLordo") = System.Convert.DBNull
        End Sub
        
        '''<summary>
        '''Imposta il campo PercentualeCostiIndiretti a null
        '''</summary>
        Public Overridable Sub PercentualeCostiIndiretti()
            ' Last null setter; it uses the column name string, while the typed and untyped views
            ' reach the same field through TypedColumns.PercentualeCostiIndiretti.
            F_Record("PercentualeCostiIndiretti") = System.Convert.DBNull
        End Sub
    End Class
    
    ''' <summary>
    ''' Typed view: each property reads its field through the base helper RestituisciValoreCampo and
    ''' converts the result with CType to the column's .NET type, and writes by assigning the value
    ''' to the DataRow indexed by the column object from the owning ProgettoTable.
    ''' </summary>
    Public Class ProgettoTypedRowItems
        Inherits Framework.Data.clsDataRowTypedItems
        
        ''' <summary>
        ''' Binds the view to the row it reads and writes; InizializzaOggetti passes the outer row.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        ''' <summary>
        ''' Creates the view with no row passed to the base constructor; every property below reads
        ''' F_Record and its Table.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        ''' <summary>
        ''' Key column of the row. Unlike the null views, this view and the untyped one both expose
        ''' IDProgetto, and both can also write it.
        ''' </summary>
        Public Overridable Property IDProgetto() As Integer
            Get
                ' Casts the row's Table to ProgettoTable to reach TypedColumns, so a row whose
                ' table is of another type throws InvalidCastException here. The column is passed
                ' to RestituisciValoreCampo as a DataColumn with Nothing as the second argument,
                ' and the returned Object is converted with CType; if the helper returns Nothing,
                ' CType gives 0.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.IDProgetto,System.Data.DataColumn),Nothing),Integer)
            End Get
            Set
                ' Assigns through the DataColumn indexer, so the DataRow converts the value to the
                ' column's DataType and applies the table's constraints, such as uniqueness on a
                ' key column, throwing if they are broken.
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.IDProgetto) = value
            End Set
        End Property
        
        Public Overridable Property ModelloBase() As Boolean
            Get
                ' CType to Boolean: a Nothing result becomes False, so a False value here cannot
                ' on its own show that the field was DBNull; IsNull.ModelloBase tells the two
                ' apart.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.ModelloBase,System.Data.DataColumn),Nothing),Boolean)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModelloBase) = value
            End Set
        End Property
        
        Public Overridable Property CodiceCommessa() As String
            Get
                ' CType to String returns Nothing unchanged when the helper returns Nothing, so a
                ' null reference and an empty string stay distinct for the caller.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.CodiceCommessa,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.CodiceCommessa) = value
            End Set
        End Property
        
        Public Overridable Property Intestazione() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Intestazione,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Intestazione) = value
            End Set
        End Property
        
        Public Overridable Property Progetto() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Progetto,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Progetto) = value
            End Set
        End Property
        
        Public Overridable Property Luogo() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Luogo,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Luogo) = value
            End Set
        End Property
        
        Public Overridable Property Redattore() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Redattore,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Redattore) = value
            End Set
        End Property
        
        Public Overridable Property Cantiere() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Cantiere,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Cantiere) = value
            End Set
        End Property
        
        Public Overridable Property AggiornatoIl() As Date
            Get
                ' CType to Date turns a Nothing result into the default Date value, so callers
                ' that need to tell "no date" apart should test IsNull.AggiornatoIl first.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.AggiornatoIl,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.AggiornatoIl) = value
            End Set
        End Property
        
        Public Overridable Property ApprovazioneBudget() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.ApprovazioneBudget,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ApprovazioneBudget) = value
            End Set
        End Property
        
        Public Overridable Property IndicizzazioneBudget() As Double
            Get
                ' CType to Double turns a Nothing result into 0.0, so an IndicizzazioneBudget of
                ' 0.0 may be either a stored zero or a value the helper returned as Nothing;
                ' IsNull.IndicizzazioneBudget tells which.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.IndicizzazioneBudget,System.Data.DataColumn),Nothing),Double)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.IndicizzazioneBudget) = value
            End Set
        End Property
        
        Public Overridable Property ConcessioneEdilizia() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.ConcessioneEdilizia,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ConcessioneEdilizia) = value
            End Set
        End Property
        
        Public Overridable Property InizioLavori() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.InizioLavori,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.InizioLavori) = value
            End Set
        End Property
        
        Public Overridable Property Agibilita() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Agibilita,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Agibilita) = value
            End Set
        End Property
        
        Public Overridable Property Consegna() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Consegna,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Consegna) = value
            End Set
        End Property
        
        Public Overridable Property KCalcoloOreStandard() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.KCalcoloOreStandard,System.Data.DataColumn),Nothing),Double)
            End Get
            Set
                ' The Double value is boxed into the DataRow indexer, and the DataRow converts it
                ' to the column's DataType; a value that cannot be stored in that type makes the
                ' assignment throw.
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.KCalcoloOreStandard) = value
            End Set
        End Property
        
        Public Overridable Property ModCalcoloOreStandard() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.ModCalcoloOreStandard,System.Data.DataColumn),Nothing),Double)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModCalcoloOreStandard) = value
            End Set
        End Property
        
        Public Overridable Property CUModCalcoloOreStandard() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.CUModCalcoloOreStandard,System.Data.DataColumn),Nothing),Double)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.CUModCalcoloOreStandard) = value
            End Set
        End Property
        
        Public Overridable Property ModificaMacroAttivita() As Boolean
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.ModificaMacroAttivita,System.Data.DataColumn),Nothing),Boolean)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModificaMacroAttivita) = value
            End Set
        End Property
        
        Public Overridable Property DataControllo() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.DataControllo,System.Data.DataColumn),Nothing),Date)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.DataControllo) = value
            End Set
        End Property
        
        Public Overridable Property Logo() As Byte()
            Get
                ' CType to Byte() returns Nothing when the helper returns Nothing, so callers must
                ' check for Nothing before reading the array's Length.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.Logo,System.Data.DataColumn),Nothing),Byte())
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Logo) = value
            End Set
        End Property
        
        Public Overridable Property PercentualeUtileLordo() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeUtileLordo,System.Data.DataColumn),Nothing),Double)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeUtileLordo) = value
            End Set
        End Property
        
        Public Overridable Property PercentualeCostiIndiretti() As Double
            Get
                ' Same read path as the other Double properties: column from TypedColumns, value
                ' from RestituisciValoreCampo, then CType, with a Nothing result becoming 0.0.
                Return CType(Me.RestituisciValoreCampo(CType(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeCostiIndiretti,System.Data.DataColumn),Nothing),Double)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeCostiIndiretti) = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Untyped view: every property reads and writes the DataRow field directly as Object, with no
    ''' helper and no conversion on read, so DBNull reaches the caller as is and any value can be
    ''' offered on write.
    ''' </summary>
    Public Class ProgettoNoTypedRowItems
        Inherits Framework.Data.clsDataRowItems
        
        ''' <summary>
        ''' Binds the view to the row it reads and writes; InizializzaOggetti passes the outer row.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        ''' <summary>
        ''' Creates the view with no row passed to the base constructor; every property below reads
        ''' F_Record and its Table.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Property IDProgetto() As Object
            Get
                ' Returns the raw indexer value: for a null field this is DBNull.Value, not
                ' Nothing, so a caller can compare with DBNull without calling IsNull.IDProgetto.
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.IDProgetto)
            End Get
            Set
                ' The DataRow converts the assigned Object to the column's DataType; a value it
                ' cannot convert, such as a non-numeric string for an integer column, makes the
                ' assignment throw ArgumentException, and assigning DBNull.Value has the same
                ' effect as a SetNull sub.
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.IDProgetto) = value
            End Set
        End Property
        
        Public Overridable Property ModelloBase() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModelloBase)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModelloBase) = value
            End Set
        End Property
        
        Public Overridable Property CodiceCommessa() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.CodiceCommessa)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.CodiceCommessa) = value
            End Set
        End Property
        
        Public Overridable Property Intestazione() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Intestazione)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Intestazione) = value
            End Set
        End Property
        
        Public Overridable Property Progetto() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Progetto)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Progetto) = value
            End Set
        End Property
        
        Public Overridable Property Luogo() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Luogo)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Luogo) = value
            End Set
        End Property
        
        Public Overridable Property Redattore() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Redattore)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Redattore) = value
            End Set
        End Property
        
        Public Overridable Property Cantiere() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Cantiere)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Cantiere) = value
            End Set
        End Property
        
        Public Overridable Property AggiornatoIl() As Object
            Get
                ' Returns the stored Date boxed as Object, or DBNull.Value, so the caller has to
                ' cast the result before using it as a Date.
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.AggiornatoIl)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.AggiornatoIl) = value
            End Set
        End Property
        
        Public Overridable Property ApprovazioneBudget() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ApprovazioneBudget)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ApprovazioneBudget) = value
            End Set
        End Property
        
        Public Overridable Property IndicizzazioneBudget() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.IndicizzazioneBudget)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.IndicizzazioneBudget) = value
            End Set
        End Property
        
        Public Overridable Property ConcessioneEdilizia() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ConcessioneEdilizia)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ConcessioneEdilizia) = value
            End Set
        End Property
        
        Public Overridable Property InizioLavori() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.InizioLavori)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.InizioLavori) = value
            End Set
        End Property
        
        Public Overridable Property Agibilita() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Agibilita)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Agibilita) = value
            End Set
        End Property
        
        Public Overridable Property Consegna() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Consegna)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Consegna) = value
            End Set
        End Property
        
        Public Overridable Property KCalcoloOreStandard() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.KCalcoloOreStandard)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.KCalcoloOreStandard) = value
            End Set
        End Property
        
        Public Overridable Property ModCalcoloOreStandard() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModCalcoloOreStandard)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModCalcoloOreStandard) = value
            End Set
        End Property
        
        Public Overridable Property CUModCalcoloOreStandard() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.CUModCalcoloOreStandard)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.CUModCalcoloOreStandard) = value
            End Set
        End Property
        
        Public Overridable Property ModificaMacroAttivita() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModificaMacroAttivita)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.ModificaMacroAttivita) = value
            End Set
        End Property
        
        Public Overridable Property DataControllo() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.DataControllo)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.DataControllo) = value
            End Set
        End Property
        
        Public Overridable Property Logo() As Object
            Get
                ' Returns the stored byte array as Object, or DBNull.Value when the field is null;
                ' a direct cast to Byte() would throw on DBNull.
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Logo)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.Logo) = value
            End Set
        End Property
        
        Public Overridable Property PercentualeUtileLordo() As Object
            Get
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeUtileLordo)
            End Get
            Set
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeUtileLordo) = value
            End Set
        End Property
        
        Public Overridable Property PercentualeCostiIndiretti() As Object
            Get
                ' Last untyped getter; the column comes from TypedColumns of the owning
                ' ProgettoTable, the same column object that the typed PercentualeCostiIndiretti
                ' property uses.
                Return F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeCostiIndiretti)
            End Get
            Set
                ' Accepts any Object: for example, assigning the string "12.5" is converted by the
                ' DataRow to the column's numeric type if that type can parse it, otherwise the
                ' assignment throws.
                F_Record(CType(F_Record.Table,ProgettoTable).TypedColumns.PercentualeCostiIndiretti) = value
            End Set
        End Property
    End Class
End Class
