' Builds all three budget table parameters from a single IDProgetto. Each getter creates a new
' table parameter from the current IDProgetto on every read, so every table loaded into the data
' set is filtered by the same project key.
Imports Framework.Parameters
Public Class ProgettoBudgetLoadByIDProgettoDatasetParameter
    Inherits ProgettoBudgetDataSetBaseParameter

    Sub New(ByVal IDProgetto As Integer)
        _IDProgetto = IDProgetto
    End Sub

    ''' <summary>
    ''' Only state of the class. It is writable, so a change made after construction affects table
    ''' parameters built later but not those already returned.
    ''' </summary>
    Private _IDProgetto As Integer
    Public Overridable Property IDProgetto() As Integer
        Get
            Return _IDProgetto
        End Get
        Set(ByVal value As Integer)
            _IDProgetto = value
        End Set
    End Property


    Public Overrides ReadOnly Property ViewBudgetItem() As ViewBudgetItemTableBaseParameter
        Get
            Return New ViewBudgetItemLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property ViewBudgetSubitem1() As ViewBudgetSubitem1TableBaseParameter
        Get
            Return New ViewBudgetSubitem1LoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    ''' <summary>
    ''' Gives a single line. For example, IDProgetto 42 yields "IDProgetto: 42" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
