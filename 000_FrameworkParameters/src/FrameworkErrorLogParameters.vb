' -----------------------------------------------------------------------------
' Table Class Parameter
' -----------------------------------------------------------------------------
Public MustInherit Class FrameworkErrorLogTableBaseParameter
    Inherits DataTableParameter
End Class

''' <summary>
''' Takes no filter value: loads the whole FrameworkErrorLog table.
''' </summary>
Public Class FrameworkErrorLogLoadTableParameter
    Inherits FrameworkErrorLogTableBaseParameter
End Class

''' <summary>
''' Selects one FrameworkErrorLog row by intIDFrameworkErrorLog.
''' </summary>
Public Class FrameworkErrorLogLoadByIdFrameworkErrorLogTableParameter
    Inherits FrameworkErrorLogTableBaseParameter

    ''' <summary>
    ''' The constructor takes any Integer, including zero or a negative value, without checks; the
    ''' base constructor takes no arguments, so this id is all the parameter carries.
    ''' </summary>
    Public Sub New(ByVal intIDFrameworkErrorLog As Integer)
        MyBase.New()
        _intIDFrameworkErrorLog = intIDFrameworkErrorLog
    End Sub

    Private _intIDFrameworkErrorLog As Integer
    ''' <summary>
    ''' The property is writable and Overridable, so the id in effect is whichever value was set
    ''' last, not necessarily the one passed to the constructor.
    ''' </summary>
    Public Overridable Property intIDFrameworkErrorLog() As Integer
        Get
            Return _intIDFrameworkErrorLog
        End Get
        Set(ByVal Value As Integer)
            _intIDFrameworkErrorLog = Value
        End Set
    End Property

End Class

' -----------------------------------------------------------------------------
' DataSet Class Parameter
' -----------------------------------------------------------------------------
Public MustInherit Class FrameworkErrorLogDataSetBaseParameter
    Inherits DataSetParameter

    ''' <summary>
    ''' Each concrete data set parameter returns its FrameworkErrorLog table parameter here, just as
    ''' the data set access classes read one property per table after converting F_Parameter to
    ''' their base parameter type.
    ''' </summary>
    Public MustOverride ReadOnly Property FrameworkErrorLog() As FrameworkErrorLogTableBaseParameter

End Class
