' Defines a strongly typed wrapper over a System.Data table for the CODICE_CLIENTE table, which
' holds five columns: an integer key, a code, a client ID, a brand ID and a description.
' Codice_ClienteTable supplies the schema to its base class through the CreaColonne,
' CreaChiaviPrimarie and CreaOggetti overrides, and it builds its column accessor in its
' constructor. NewRowFromBuilder makes every new row a Codice_ClienteTypedRow, so later casts of
' rows to that type succeed. The nested row helpers reach their columns through F_Record.Table
' cast to Codice_ClienteTable, so they work only on rows owned by a table of this type.
' Codice_ClienteTypedRowCollection gives typed, indexed access to the table's live Rows
' collection.
Imports Framework.Data

'Elenco del codici utilizzati per il tracciamento dei lavori effettuati per conto dei clienti
Public Class Codice_ClienteTable
    Inherits BaseDataTable


    'Costanti relative ai nomi delle colonne della tabella CODICE_CLIENTE
      Public Const FLD_IDCODICE_CLIENTE As String = "IDCodice_Cliente"
      ''' <summary>
      ''' These name constants are the single source for column names: CreaColonne, the typed column
      ''' accessors, the key lookup and every row helper use them, so renaming a database column
      ''' means changing only its constant.
      ''' </summary>
      Public Const FLD_CODICE As String = "Codice"
      Public Const FLD_IDCLIENTE As String = "IDCliente"
      Public Const FLD_IDMARCA As String = "IDMarca"
      Public Const FLD_DESCRIZIONE As String = "Descrizione"


   '***************************************************************************
   ' Oggetto utilizzato per rendere fortemente tipizzato l'accesso
   ' alla collection di colonne relativa a questo tipo di tabella
   '***************************************************************************
   Private F_Colonne As Codice_ClienteTypedColumns
   ''' <summary>
   ''' Each property looks up its column by name on every call instead of caching it. The accessor
   ''' can therefore be built in the table constructor before the columns exist, and it still
   ''' returns the columns that CreaColonne adds later.
   ''' </summary>
   Public Class Codice_ClienteTypedColumns
      Inherits clsDataColumns

      '***************************************************************************
      '
      '***************************************************************************
      Public Sub New(ByVal dttbTabella As Codice_ClienteTable)
         ' F_DataTable is inherited and must point at the owning table, because every property
         ' below indexes its Columns collection.
         F_DataTable = dttbTabella
      End Sub

      '***************************************************************************
      '
      '***************************************************************************
         Public Overridable Readonly Property IDCodice_Cliente() As System.Data.DataColumn
         Get
            ' DataColumnCollection looks up columns by name and returns Nothing for an unknown
            ' name, so a mistyped constant shows up later as a null column rather than as an error
            ' here.
            Return Me.F_DataTable.Columns(Codice_ClienteTable.FLD_IDCODICE_CLIENTE)
         End Get

      End Property


      '***************************************************************************
      '
      '***************************************************************************
         Public Overridable Readonly Property Codice() As System.Data.DataColumn
         Get
            Return Me.F_DataTable.Columns(Codice_ClienteTable.FLD_CODICE)
         End Get

      End Property


      '***************************************************************************
      '
      '***************************************************************************
         Public Overridable Readonly Property IDCliente() As System.Data.DataColumn
         Get
            Return Me.F_DataTable.Columns(Codice_ClienteTable.FLD_IDCLIENTE)
         End Get

      End Property


      '***************************************************************************
      '
      '***************************************************************************
      Public Overridable Readonly Property IDMarca() As System.Data.DataColumn
         Get
            Return Me.F_DataTable.Columns(Codice_ClienteTable.FLD_IDMARCA)
         End Get

      End Property


      '***************************************************************************
      '
      '***************************************************************************
         Public Overridable Readonly Property Descrizione() As System.Data.DataColumn
         Get
            Return Me.F_DataTable.Columns(Codice_ClienteTable.FLD_DESCRIZIONE)
         End Get

      End Property

   End Class

   '**************************************************************************
   ' Oggetto utilizzato per accedere in modo tipizzato alla collezioni di Record
   ' appartenti alla tabella Codice_Cliente
   '**************************************************************************
   Private F_Records As Codice_ClienteTypedRowCollection

   '***************************************************************************
   ' Crea le colonne utilizzate per definire la tabella sul database
   '***************************************************************************
   Public Sub New()
         ' Only the column accessor is built here; it keeps a reference to this table, not to the
         ' columns, so the order relative to the schema overrides does not matter.
         Me.F_Colonne = New Codice_ClienteTypedColumns(Me)
      End Sub

   '***************************************************************************
   '
   '***************************************************************************
      Public Overridable Readonly Property TypedColumns() As Codice_ClienteTypedColumns
      Get
         ' Returns the accessor made in the constructor, so it is available as soon as the table
         ' exists.
         Return F_Colonne
      End Get
   End Property

   '***************************************************************************
   '
   '***************************************************************************
      Public Overridable Readonly Property TypedRows() As Codice_ClienteTypedRowCollection
      Get
         ' Returns the collection created in CreaOggetti; until that override has run, the field
         ' is Nothing.
         Return Me.F_Records
      End Get
   End Property

   '***************************************************************************
   ' SCHEMA: creazioni delle colonne utilizzate per definire la tabella sul database
   '***************************************************************************
   Protected Overrides Sub CreaColonne()
         'Create Columns
            dtclmnCreaColonna(FLD_IDCODICE_CLIENTE, GetType(System.Int32), False, True)
            ' Only the two String columns pass the longer argument list, ending in 20 for Codice
            ' and 50 for Descrizione. The key column is the only call with the flag pair False,
            ' True, while the other columns pass True, False.
            dtclmnCreaColonna(FLD_CODICE, GetType(System.String), True, False, 0, 1, DBNull.Value, 20)
            dtclmnCreaColonna(FLD_IDCLIENTE, GetType(System.Int32), True, False)
            dtclmnCreaColonna(FLD_IDMARCA, GetType(System.Int32), True, False)
         dtclmnCreaColonna(FLD_DESCRIZIONE, GetType(System.String), True, False, 0, 1, DBNull.Value, 50)
   End Sub

   '***************************************************************************
   ' SCHEMA: creazioni delle chiavi primarie utilizzate per definire la tabella sul database
   '***************************************************************************
   Protected Overrides Sub CreaChiaviPrimarie()
      ' IDCodice_Cliente is the only key column, and it is the same field that
      ' FindByIDCodiceCliente searches.
      Me.AggiungiColonnaAChiavePrimaria(Codice_ClienteTable.FLD_IDCODICE_CLIENTE)
   End Sub

   '***************************************************************************
   ' SCHEMA: creazioni delle oggetti correlati alla tabella 
   ' (i riferimenti saranno utilizzati dai metodi CreaRiferimenti e SettaggioOggetti)
   '***************************************************************************
   Protected Overrides Sub CreaOggetti()
      ' The collection wraps the table's own Rows object rather than a snapshot, so rows added or
      ' removed later are seen through TypedRows without any refresh.
      F_Records = New Codice_ClienteTypedRowCollection(Me.Rows)
   End Sub

   '***************************************************************************
   ' SCHEMA: restituisce un nuovo record inizializzato con lo schema della tabella  
   '***************************************************************************
   Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As Global.System.Data.DataRow
      ' Every row the table builds becomes a Codice_ClienteTypedRow. The CType calls in
      ' FindByIDCodiceCliente and in the collection indexer depend on this.
      Return New Codice_ClienteTypedRow(builder)
   End Function

   '***************************************************************************
   ' SCHEMA: restituisce l'oggetto System.Type noto alla tabella (fortemente tipizzato)
   '***************************************************************************
   Protected Overrides Function GetRowType() As Global.System.Type
      ' Must name the same class that NewRowFromBuilder instantiates, so that the row type the
      ' table reports matches the rows it creates.
      Return GetType(Codice_ClienteTypedRow)
   End Function

   ''' <summary>
   ''' Delegates to the inherited FindById with the key column name. For example,
   ''' FindByIDCodiceCliente(42) passes "IDCodice_Cliente" and 42, then casts the returned row. If
   ''' nothing is returned, CType of Nothing yields Nothing, so callers must check the result.
   ''' </summary>
   Public Overridable Function FindByIDCodiceCliente(ByVal IDCodice_Cliente As Integer) As Codice_ClienteTypedRow
        Return CType(Me.FindById(Codice_ClienteTable.FLD_IDCODICE_CLIENTE, IDCodice_Cliente), Codice_ClienteTypedRow)
    End Function

End Class

''' <summary>
''' Row type produced by Codice_ClienteTable; its nested classes group null checks, null setting,
''' untyped access and typed access for the five fields.
''' </summary>
Public Class Codice_ClienteTypedRow
    Inherits clsDataRow

    ''' <summary>
    ''' The constructor is Friend and takes a DataRowBuilder, so outside code gets rows through the
    ''' table, which calls it from NewRowFromBuilder.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    '**************************************************************************
   ' Oggetto utilizzato per accedere in modo tipizzato alle singole colonne della tabella
   '**************************************************************************
   Private F_TypedRow As Codice_ClienteTypedRowItems
   Private F_NoTypedRow As Codice_ClienteNoTypedRowItems

    '**************************************************************************
   ' Metodi che implementano la gestione IsNull dei campi
   '**************************************************************************
   Private F_IsNullItem As Codice_ClienteIsNull
   ''' <summary>
   ''' Each method reports whether one field currently holds DBNull; it tests the stored value
   ''' itself and does not convert it.
   ''' </summary>
   Public Class Codice_ClienteIsNull
      Inherits DataRowIsNullItem

      Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
         MyBase.New(dtrwRecord)
      End Sub

      Friend Sub New()
         MyBase.New
      End Sub

      Public Overridable Function isIDCodice_Cliente() As Boolean
            ' F_Record is held by the base class and cast to DataRow before it is indexed by the
            ' column name constant.
            Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_IDCODICE_CLIENTE))
         End Function

      Public Overridable Function isCodice() As Boolean
         Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_CODICE))
      End Function

        Public Overridable Function isIDCliente() As Boolean
            Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_IDCLIENTE))
        End Function

        Public Overridable Function isIDMarca() As Boolean
            Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_IDMARCA))
        End Function

        Public Overridable Function isDescrizione() As Boolean
         Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_DESCRIZIONE))
      End Function

   End Class
   Private F_SetNullItem As Codice_ClienteSetNull
   ''' <summary>
   ''' Each method clears one field by writing DBNull.Value into the row held in F_Record. It does
   ''' not check whether that column accepts nulls.
   ''' </summary>
   Public Class Codice_ClienteSetNull
      Inherits DataRowSetNullItem

      Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
         MyBase.New(dtrwRecord)
      End Sub

      Friend Sub New()
         MyBase.New
      End Sub

        Public Overridable Sub IDCodice_Cliente()
            ' Writes through the name constant, so it does not depend on the typed column
            ' accessor.
            CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_IDCODICE_CLIENTE) = System.DBNull.Value
        End Sub

        Public Overridable Sub Codice()
            CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_CODICE) = System.DBNull.Value
        End Sub

        Public Overridable Sub IDCliente()
            CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_IDCLIENTE) = System.DBNull.Value
        End Sub

        Public Overridable Sub IDMarca()
            CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_IDMARCA) = System.DBNull.Value
        End Sub

        Public Overridable Sub Descrizione()
            CType(Me.F_Record, System.Data.DataRow)(Codice_ClienteTable.FLD_DESCRIZIONE) = System.DBNull.Value
        End Sub

   End Class

   '**************************************************************************
   ' Metodi che implementano la gestione dell'accesso ai campi
   ' usando dei metodi "non tipizzati"
   '**************************************************************************
   Public Class Codice_ClienteNoTypedRowItems
      Inherits clsDataRowItems

      Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
         MyBase.New(dtrwRecord)
      End Sub

      Friend Sub New()
         MyBase.New
      End Sub

        Public Overridable Property IDCodice_Cliente() As Object
            Get
                ' The column is found by casting the row's Table to Codice_ClienteTable and using
                ' its TypedColumns. A row from a table of another type makes DirectCast throw
                ' InvalidCastException.
                Return Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCodice_Cliente)
            End Get

            Set(ByVal Value As Object)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCodice_Cliente) = Value
            End Set
        End Property

        Public Overridable Property Codice() As Object
            Get
                Return Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Codice)
            End Get

            Set(ByVal Value As Object)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Codice) = Value
            End Set
        End Property

        Public Overridable Property IDCliente() As Object
            Get
                Return Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCliente)
            End Get

            Set(ByVal Value As Object)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCliente) = Value
            End Set
        End Property

        Public Overridable Property IDMarca() As Object
            Get
                Return Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDMarca)
            End Get

            Set(ByVal Value As Object)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDMarca) = Value
            End Set
        End Property

        Public Overridable Property Descrizione() As Object
            Get
                Return Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Descrizione)
            End Get

            Set(ByVal Value As Object)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Descrizione) = Value
            End Set
        End Property
   End Class

   '**************************************************************************
   ' Metodi che implementano la gestione dell'accesso ai campi
   ' usando dei metodi "tipizzati" (fortemente)
   '**************************************************************************
   Public Class Codice_ClienteTypedRowItems
      Inherits clsDataRowTypedItems

      Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
         MyBase.New(dtrwRecord)
      End Sub

      Friend Sub New()
         MyBase.New
      End Sub

        Public Overridable Property IDCodice_Cliente() As Int32
            Get
                ' The value returned by RestituisciValoreCampo is converted with CType to Int32,
                ' so any value it passes back must convert to an integer for this getter to
                ' succeed.
                Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCodice_Cliente), Int32)
            End Get

            Set(ByVal Value As Int32)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCodice_Cliente) = Value
            End Set
        End Property

        Public Overridable Property Codice() As String
            Get
                ' The same read path as the integer fields, with CType converting the result to
                ' String.
                Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Codice), String)
            End Get

            Set(ByVal Value As String)
                ' The string is stored as given. The 20 passed for this column in CreaColonne
                ' belongs to the schema, not to a check in this setter.
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Codice) = Value
            End Set
        End Property

        Public Overridable Property IDCliente() As Int32
            Get
                Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCliente), Int32)
            End Get

            Set(ByVal Value As Int32)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDCliente) = Value
            End Set
        End Property

        '***************************************************************************
        '
        '***************************************************************************
        Public Overridable Property IDMarca() As Int32
            Get
                Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDMarca), Int32)
            End Get

            Set(ByVal Value As Int32)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.IDMarca) = Value
            End Set
        End Property

        '***************************************************************************
        '
        '***************************************************************************
        Public Overridable Property Descrizione() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Descrizione), String)
            End Get

            Set(ByVal Value As String)
                Me.F_Record(DirectCast(Me.F_Record.Table, Codice_ClienteTable).TypedColumns.Descrizione) = Value
            End Set
        End Property
   End Class

End Class
''' <summary>
''' Holds the DataRowCollection passed in, normally the table's Rows from CreaOggetti, and exposes
''' its rows as Codice_ClienteTypedRow.
''' </summary>
Public Class Codice_ClienteTypedRowCollection
    Inherits clsDataRowCollection

    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        ' F_Records is inherited; storing the reference keeps the collection in step with the
        ' table.
        F_Records = tprwcRecords
    End Sub

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Codice_ClienteTypedRow
        Get
            ' For example, Item(0) returns the first row cast to Codice_ClienteTypedRow; an index
            ' outside the collection makes DataRowCollection throw. The cast holds because
            ' NewRowFromBuilder creates every row of the table.
            Return CType(Me.F_Records(intIndex), Codice_ClienteTypedRow)
        End Get
    End Property

    ''' <summary>
    ''' Private, so rows are added through the table rather than through this collection from
    ''' outside.
    ''' </summary>
    Private Sub Add(ByVal Record As Codice_ClienteTypedRow)
        Me.F_Records.Add(Record)
    End Sub

End Class
