''' <summary>
''' Base for project dataset parameters. Subclasses answer for Progetto, Item, both Subitem levels,
''' Predecessore and Festivo.
''' </summary>
Public MustInherit Class ProgettoDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter

    ''' <summary>
    ''' A concrete class returns Nothing from any of these six when it supplies no load parameter
    ''' for that table, so callers must check each value.
    ''' </summary>
    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter
    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter
    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter
    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter
    Public MustOverride ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
    Public MustOverride ReadOnly Property Festivo() As FestivoTableBaseParameter

End Class

''' <summary>
''' All six tables are keyed by the same IDProgetto. Each property builds a new table parameter from
''' the current value.
''' </summary>
Public Class ProgettoLoadByIDProgettoDatasetParameter
    Inherits ProgettoDataSetBaseParameter

    ''' <summary>
    ''' This one key drives all six table parameters, and no range check is made on it.
    ''' </summary>
    Dim _IDProgetto As Int32

    ''' <summary>
    ''' Only stores the key. The table parameters are created later, on each property read.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Int32)
        _IDProgetto = IDProgetto

    End Sub

    ''' <summary>
    ''' All six table properties read this property rather than the field, so an override or a later
    ''' Set changes every table filter together.
    ''' </summary>
    Public Overridable Property IDProgetto() As Int32
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Int32)
            _IDProgetto = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' A new instance is built on each read from the current IDProgetto.
            Return New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            ' Predecessore and Festivo are loaded by the project key here, while the keyless
            ' classes below return Nothing for both.
            Return New PredecessoreLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Festivo() As FestivoTableBaseParameter
        Get
            Return New FestivoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    ''' <summary>
    ''' For IDProgetto = 15 the output is "IDProgetto: 15" followed by CR LF.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Unfiltered Progetto load only. The Item, Subitem, Predecessore and Festivo tables return
''' Nothing.
''' </summary>
Public Class ProgettoLoadDatasetParameter
    Inherits ProgettoDataSetBaseParameter


    ''' <summary>
    ''' Takes no key because the only table loaded here is unfiltered.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' This is the only non-Nothing table parameter of this class, created anew with no
            ' arguments on each read.
            Return New ProgettoLoadTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            ' Nothing tells the caller that no Item load parameter is supplied. The same holds for
            ' the four tables that follow.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Festivo() As FestivoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' There is no key to report, so nothing is appended and the empty builder gives an empty
    ''' string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Supplies no load parameter for any table. Every property returns Nothing, and ToString returns
''' an empty string.
''' </summary>
Public Class ProgettoLoadNuovoDatasetParameter
    Inherits ProgettoDataSetBaseParameter


    ''' <summary>
    ''' Holds no state. Every property below returns Nothing however the instance was built.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Festivo() As FestivoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Takes no key. Progetto, Item and both Subitem tables use ModelloBase load parameters, while
''' Predecessore and Festivo return Nothing.
''' </summary>
Public Class ProgettoLoadModelloBaseDatasetParameter
    Inherits ProgettoDataSetBaseParameter


    ''' <summary>
    ''' Stores no key, and each ModelloBase table parameter below is built with no arguments.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' Created anew on each read. This class and the unfiltered load are the two keyless
            ' classes that still supply a Progetto parameter.
            Return New ProgettoLoadModelloBaseTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadModelloBaseTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            ' Both Subitem levels are supplied here, unlike the unfiltered load, which returns
            ' Nothing for them.
            Return New Subitem1LoadModelloBaseTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadModelloBaseTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            ' Predecessore and Festivo have no ModelloBase parameter here, so callers receive
            ' Nothing for both.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Festivo() As FestivoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' With no key to report, the result is an empty string, as in the other keyless classes.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        Return sb.ToString

    End Function

End Class
