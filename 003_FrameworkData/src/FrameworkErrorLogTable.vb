''' <summary>
''' Describes an in-memory table of error log records on top of BaseDataTable. The FLD_ constants
''' are the single source of column names: the overrides use them to define the columns and the
''' primary key, and the nested column class uses them to look columns up. CreaOggetti wraps the
''' table's Rows in a typed collection, which TypedRows exposes. NewRowFromBuilder makes every row
''' this table creates a FrameworkErrorLogTypedRow, so the casts in TypedRows and
''' FindByIDFrameworkErrorLog depend on these overrides agreeing on the row and collection types.
''' </summary>
Public Class FrameworkErrorLogTable 
  Inherits BaseDataTable

  ' Constants for each field name
  Public Const FLD_IDFRAMEWORKERRORLOG As String = "IDFrameworkErrorLog" 
  Public Const FLD_DATETIME As String = "DateTime" 
  Public Const FLD_USERNAME As String = "UserName" 
  Public Const FLD_IP As String = "IP" 
  Public Const FLD_REQUESTFORM As String = "RequestForm" 
  Public Const FLD_QUERYSTRING As String = "QueryString" 
  Public Const FLD_MESSAGE As String = "Message" 
  Public Const FLD_SOURCE As String = "Source" 
  Public Const FLD_STACKTRACE As String = "StackTrace" 
  Public Const FLD_DATASETXML As String = "DataSetXML" 
  Public Const FLD_SQLLINENUMBER As String = "SQLLineNumber" 
  Public Const FLD_SQLERRORNUMBER As String = "SQLErrorNumber" 
  Public Const FLD_SQLPROCEDURE As String = "SQLProcedure" 
  Public Const FLD_SQLSTATE As String = "SQLState" 
  Public Const FLD_SQLSERVER As String = "SQLServer" 
  Public Const FLD_SQLERRORS As String = "SQLErrors" 
  Public Const FLD_SQLPARAMETERS As String = "SQLParameters" 
  Public Const FLD_USERAGENT As String = "UserAgent" 
  Public Const FLD_REFERRER As String = "Referrer" 

  ''' <summary>
  ''' Built once in the constructor with a reference to this table. Its properties look columns up
  ''' by name on every access, so the columns do not need to exist yet when it is created.
  ''' </summary>
  Protected F_Colonne As FrameworkErrorLogTypedColumns

  Public Sub New()
    ' VB calls MyBase.New implicitly before this line, so anything the base constructor does runs
    ' before F_Colonne is set.
    F_Colonne = New FrameworkErrorLogTypedColumns(Me)
  End Sub

  Public Overridable ReadOnly Property TypedColumns() As FrameworkErrorLogTypedColumns
    Get
      Return F_Colonne
    End Get
  End Property

  Public Overridable ReadOnly Property TypedRows() As FrameworkErrorLogTypedRowCollection
    Get
      ' F_Records is assigned in CreaOggetti. If it is still Nothing, this returns Nothing. If it
      ' holds another collection type, DirectCast throws InvalidCastException.
      Return DirectCast(F_Records, FrameworkErrorLogTypedRowCollection)
    End Get
  End Property

  '******************************************************************************
  '''<summary>
  '''Crea colonne
  '''</summary>  
  Protected Overrides Sub CreaColonne()
    ' The ID is the only column passed True in the fourth and the last two arguments, and False in
    ' the third. DateTime is the only other column passed False in the third. The length argument
    ' is -1 for every non-string column.
    dtclmnCreaColonna(FLD_IDFRAMEWORKERRORLOG, Type.GetType("System.Int32"), False, True, 0, 1, System.DBNull.Value, -1, True, True) 
    dtclmnCreaColonna(FLD_DATETIME, Type.GetType("System.DateTime"), False, False, 0, 1, System.DBNull.Value, -1, False, False) 
    ' String columns carry explicit lengths: UserName 255, IP 45, Referrer 2000. The remaining
    ' text columns share the larger value 1073741823.
    dtclmnCreaColonna(FLD_USERNAME, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False) 
    dtclmnCreaColonna(FLD_IP, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 45, False, False) 
    dtclmnCreaColonna(FLD_REQUESTFORM, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_QUERYSTRING, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_MESSAGE, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_SOURCE, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_STACKTRACE, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_DATASETXML, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    ' SQLLineNumber and SQLErrorNumber are Int32, so values read from a SQL error must fit in a
    ' 32-bit integer.
    dtclmnCreaColonna(FLD_SQLLINENUMBER, Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False) 
    dtclmnCreaColonna(FLD_SQLERRORNUMBER, Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False) 
    dtclmnCreaColonna(FLD_SQLPROCEDURE, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    ' SQLState is stored as Byte, so only values from 0 to 255 fit in this column.
    dtclmnCreaColonna(FLD_SQLSTATE, Type.GetType("System.Byte"), True, False, 0, 1, System.DBNull.Value, -1, False, False) 
    dtclmnCreaColonna(FLD_SQLSERVER, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_SQLERRORS, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_SQLPARAMETERS, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_USERAGENT, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 1073741823, False, False) 
    dtclmnCreaColonna(FLD_REFERRER, Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 2000, False, False) 
  End Sub  

  '******************************************************************************
  '''<summary>
  '''Aggiunge a chiave primaria
  '''</summary>  
  Protected Overrides Sub CreaChiaviPrimarie()
    ' The key is the ID column alone, so two rows with the same IDFrameworkErrorLog cannot coexist
    ' in the table.
    AggiungiColonnaAChiavePrimaria(FLD_IDFRAMEWORKERRORLOG)
  End Sub 

  '******************************************************************************
  '''<summary>
  '''Richiama sub per creare oggetti collegati a datatable
  '''</summary>  
  Protected Overrides Sub CreaOggetti()
    ' Wraps this table's own Rows collection. TypedRows casts F_Records back to
    ' FrameworkErrorLogTypedRowCollection, so this type must match that cast.
    F_Records = New FrameworkErrorLogTypedRowCollection(Rows)
  End Sub 

  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    ' Every row built by this table is typed, which lets FindByIDFrameworkErrorLog cast FindById's
    ' result without a type check.
    Return New FrameworkErrorLogTypedRow(builder)
  End Function

  Protected Overrides Function GetRowType() As System.Type
   ' The type is resolved from a string, so the compiler does not check it. Renaming the row class
   ' or its namespace requires updating this literal. Without an assembly name, Type.GetType
   ' searches only the calling assembly and mscorlib.
   Return System.Type.GetType("Framework.Data.FrameworkErrorLogTypedRow")
  End Function

  Public Overridable Function FindByIDFrameworkErrorLog(ByVal IDFrameworkErrorLog As Integer) As FrameworkErrorLogTypedRow
    ' Passes the key field name and value to the base lookup and casts the result. If FindById
    ' yields Nothing, the cast also yields Nothing. If it yields a row of another type, the cast
    ' throws.
    Return DirectCast(FindById(FLD_IDFRAMEWORKERRORLOG, IDFrameworkErrorLog), FrameworkErrorLogTypedRow)
  End Function


  '-----------------------------------------------
  '''<summary>
  '''Classe di colonne
  '''</summary>
  Public Class FrameworkErrorLogTypedColumns
    Inherits clsDataColumns

    Public Sub New(ByVal dttbTabella As FrameworkErrorLogTable)
      ' F_DataTable is inherited from clsDataColumns. Every property below resolves its column
      ' against it.
      F_DataTable = dttbTabella
    End Sub

    Public Overridable ReadOnly Property IDFrameworkErrorLog() As System.Data.DataColumn
      Get
        ' DataColumnCollection's string indexer returns Nothing when no column has that name, so
        ' these properties return Nothing if CreaColonne has not yet run.
        Return F_DataTable.Columns(FLD_IDFRAMEWORKERRORLOG)
      End Get
    End Property 

    Public Overridable ReadOnly Property DateTime() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_DATETIME)
      End Get
    End Property 

    Public Overridable ReadOnly Property UserName() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_USERNAME)
      End Get
    End Property 

    Public Overridable ReadOnly Property IP() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_IP)
      End Get
    End Property 

    Public Overridable ReadOnly Property RequestForm() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_REQUESTFORM)
      End Get
    End Property 

    Public Overridable ReadOnly Property QueryString() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_QUERYSTRING)
      End Get
    End Property 

    Public Overridable ReadOnly Property Message() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_MESSAGE)
      End Get
    End Property 

    Public Overridable ReadOnly Property Source() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SOURCE)
      End Get
    End Property 

    Public Overridable ReadOnly Property StackTrace() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_STACKTRACE)
      End Get
    End Property 

    Public Overridable ReadOnly Property DataSetXML() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_DATASETXML)
      End Get
    End Property 

    Public Overridable ReadOnly Property SQLLineNumber() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLLINENUMBER)
      End Get
    End Property 

    Public Overridable ReadOnly Property SQLErrorNumber() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLERRORNUMBER)
      End Get
    End Property 

    Public Overridable ReadOnly Property SQLProcedure() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLPROCEDURE)
      End Get
    End Property 

    ''' <summary>
    ''' Returns the column defined as Byte in CreaColonne.
    ''' </summary>
    Public Overridable ReadOnly Property SQLState() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLSTATE)
      End Get
    End Property 

    Public Overridable ReadOnly Property SQLServer() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLSERVER)
      End Get
    End Property 

    Public Overridable ReadOnly Property SQLErrors() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLERRORS)
      End Get
    End Property 

    Public Overridable ReadOnly Property SQLParameters() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_SQLPARAMETERS)
      End Get
    End Property 

    Public Overridable ReadOnly Property UserAgent() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_USERAGENT)
      End Get
    End Property 

    ''' <summary>
    ''' Returns the column that CreaColonne limits to length 2000.
    ''' </summary>
    Public Overridable ReadOnly Property Referrer() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(FLD_REFERRER)
      End Get
    End Property 
  End Class

End Class 
