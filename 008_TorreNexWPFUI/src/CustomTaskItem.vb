' Extends the library's task item with WBS identifiers, client code, type, notes, bar colour
' components and a day-based view of predecessor lags. Plain CLR fields raise PropertyChanged
' through NotifyPropertyChanged, while the three colour bytes are dependency properties.
' CustomPredecessorsString wraps the inherited PredecessorsString: its getter splits it into
' entries, rewrites each lag from hours to days and rejoins them, and its setter does the reverse.
' OnPropertyChanged forwards changes of PredecessorsString so bindings on the day-based string
' refresh as well.
Imports DlhSoft.Windows.Data
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Globalization

Public Class CustomTaskItem
    Inherits TaskItem
    Implements INotifyPropertyChanged


#Region "Property"

    ''' <summary>
    ''' Registered without metadata, so each colour component defaults to 0; the constructor raises
    ''' only blue to 255, so new bars start as (0, 0, 255).
    ''' </summary>
    Public Shared ReadOnly ColoreBarreRProperty As DependencyProperty = DependencyProperty.Register("ColoreBarreR", GetType(Byte), GetType(CustomTaskItem))
    Public Shared ReadOnly ColoreBarreGProperty As DependencyProperty = DependencyProperty.Register("ColoreBarreG", GetType(Byte), GetType(CustomTaskItem))
    Public Shared ReadOnly ColoreBarreBProperty As DependencyProperty = DependencyProperty.Register("ColoreBarreB", GetType(Byte), GetType(CustomTaskItem))

    Private _IDItem As Integer = 0
    Private _IDSubitem1 As Integer = 0
    Private _IDSubitem2 As Integer = 0
    Private _WBSCode As String = ""
    Private _Clientcode As String = ""
    Private _Type As String = ""
    Private _Notes As String = ""
    Private _Predecessors As New ObservableCollection(Of DlhSoft.Windows.Data.PredecessorItem)



#End Region

    ''' <summary>
    ''' Predecessor list that also carries a reference back to the task that owns it.
    ''' </summary>
    Public Class PredecessorItemCollection
        Inherits ObservableCollection(Of DlhSoft.Windows.Data.PredecessorItem)
        Public Property ParentTaskItem As DlhSoft.Windows.Data.TaskItem
    End Class

    Public Sub New()

        Me.SetValue(ColoreBarreBProperty, Byte.MaxValue)
        ' Replaces the inherited predecessor list with one that knows this task as its parent.
        Me.Predecessors = New PredecessorItemCollection() With {
          .ParentTaskItem = Me}
    End Sub

    ''' <summary>
    ''' Dependency property changes arrive here. When the inherited PredecessorsString changes, a
    ''' CLR notification for CustomPredecessorsString is raised too, because that string is computed
    ''' from it and has no change of its own.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
        MyBase.OnPropertyChanged(e)
        If e.Property IsNot Nothing AndAlso e.Property.Name = "PredecessorsString" Then
            Me.NotifyPropertyChanged("CustomPredecessorsString")
        End If
    End Sub

#Region "INotifyPropertyChanged Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' Treats the number after the first + or - as hours and rewrites it in days with at most two
    ''' decimals, keeping everything up to and including the sign. For example, "3FS+36" becomes
    ''' "3FS+1.5". Entries with no sign or with an unparsable number come back unchanged, and null
    ''' or empty input gives an empty string.
    ''' </summary>
    Private Function GetPredecessorStringWithLagInDays(ByVal PredecessorString As String) As String
        If String.IsNullOrEmpty(PredecessorString) Then Return String.Empty
        Dim SignIndex As Integer = PredecessorString.IndexOfAny("+-")
        If SignIndex < 0 Then Return PredecessorString
        Dim LagText = PredecessorString.Substring(SignIndex + 1)
        Dim LagValue As Double
        If Not Double.TryParse(LagText, NumberStyles.Float, CultureInfo.InvariantCulture, LagValue) Then Return PredecessorString
        Dim LagInDays As Double = LagValue / 24
        Return PredecessorString.Substring(0, SignIndex + 1) & LagInDays.ToString("0.##", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Inverse of GetPredecessorStringWithLagInDays: multiplies the number after the first sign by
    ''' 24, so "3FS+1.5" becomes "3FS+36". Because the day form is rounded to two decimals, 10 hours
    ''' reads as 0.42 days and is written back as 10.08 hours.
    ''' </summary>
    Private Function GetPredecessorStringWithLagInHours(ByVal PredecessorString As String) As String
        If String.IsNullOrEmpty(PredecessorString) Then Return String.Empty
        Dim SignIndex As Integer = PredecessorString.IndexOfAny("+-")
        If SignIndex < 0 Then Return PredecessorString
        Dim LagText = PredecessorString.Substring(SignIndex + 1)
        Dim LagValue As Double
        If Not Double.TryParse(LagText, NumberStyles.Float, CultureInfo.InvariantCulture, LagValue) Then Return PredecessorString
        Dim LagInHours As Double = LagValue
        LagInHours *= 24
        Return PredecessorString.Substring(0, SignIndex + 1) & LagInHours.ToString("0.##", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' id delle varie sequenze nella WBS
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IDItem As Integer
        Get
            Return _IDItem
        End Get
        Set(value As Integer)
            _IDItem = value
            Me.NotifyPropertyChanged("IDItem")
        End Set
    End Property

    Public Property IDSubitem1 As Integer
        Get
            Return _IDSubitem1
        End Get
        Set(value As Integer)
            _IDSubitem1 = value
            Me.NotifyPropertyChanged("IDSubitem1")
        End Set
    End Property

    Public Property IDSubitem2 As Integer
        Get
            Return _IDSubitem2
        End Get
        Set(value As Integer)
            _IDSubitem2 = value
            Me.NotifyPropertyChanged("IDSubitem2")
        End Set
    End Property

    ''' <summary>
    ''' codice della WBS successivo ai codici ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WBSCode As String
        Get
            Return _WBSCode
        End Get
        Set(value As String)
            _WBSCode = value
            Me.NotifyPropertyChanged("WBSCode")
        End Set
    End Property

    Public Property ClientCode As String
        Get
            Return _Clientcode
        End Get
        Set(value As String)
            _Clientcode = value
            Me.NotifyPropertyChanged("ClientCode")
        End Set
    End Property
    Public Property Type As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
            Me.NotifyPropertyChanged("Type")
        End Set
    End Property

    Public ReadOnly Property DurationDays As Integer
        Get
            ' Counts days inclusively: a zero duration gives 1, and 2.5 days gives Int(2.5)+1 = 3.
            Return Int(Me.Duration.TotalDays) + 1
        End Get
    End Property

    ''' <summary>
    ''' Hides the inherited Start through Overloads, so the extra notifications, including the one
    ''' for DurationDays, are raised only when the value is set through a CustomTaskItem reference,
    ''' not through a TaskItem reference.
    ''' </summary>
    Public Overloads Property Start As DateTime
        Get
            Return MyBase.Start
        End Get
        Set(value As DateTime)
            MyBase.Start = value
            Me.NotifyPropertyChanged("Start")
            Me.NotifyPropertyChanged("DurationDays")
        End Set
    End Property

    ''' <summary>
    ''' Shadows Finish in the same way as Start; setting it through this type also tells bindings
    ''' that DurationDays changed.
    ''' </summary>
    Public Overloads Property Finish As DateTime
        Get
            Return MyBase.Finish
        End Get
        Set(value As DateTime)
            MyBase.Finish = value
            Me.NotifyPropertyChanged("Finish")
            Me.NotifyPropertyChanged("DurationDays")
        End Set
    End Property

    Public Property CustomPredecessorsString As String

        Get
            If String.IsNullOrEmpty(Me.PredecessorsString) Then Return String.Empty
            ' Entries may be separated by commas or semicolons, and they are rejoined with ", "
            ' whichever separator was used.
            Dim Strings = Me.PredecessorsString.Split(","c, ";"c)
            For Index = 0 To Strings.Length - 1
                Strings(Index) = GetPredecessorStringWithLagInDays(Strings(Index))

            Next
            Return String.Join(", ", Strings)
        End Get
        Set(value As String)
            ' A null value is treated as empty. Splitting "" yields a single empty entry, which
            ' converts back to "", so PredecessorsString is cleared.
            If IsNothing(value) Then value = String.Empty
            Dim Strings = value.Split(","c, ";"c)
            For Index = 0 To Strings.Length - 1
                Strings(Index) = GetPredecessorStringWithLagInHours(Strings(Index))

            Next

            Me.PredecessorsString = String.Join(", ", Strings)
            Me.NotifyPropertyChanged("CustomPredecessorsString")
        End Set
    End Property



    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            _Notes = value
            Me.NotifyPropertyChanged("Notes")
        End Set
    End Property

#End Region

#Region "Proprietà colori"

    Public Property ColoreBarreR As Byte
        Get
            ' GetValue returns Object, which is converted implicitly to Byte; this works because
            ' the property was registered with type Byte.
            Return Me.GetValue(ColoreBarreRProperty)
        End Get
        Set(ByVal value As Byte)
            Me.SetValue(ColoreBarreRProperty, value)
        End Set
    End Property

    Public Property ColoreBarreG As Byte
        Get
            Return Me.GetValue(ColoreBarreGProperty)
        End Get
        Set(ByVal value As Byte)
            Me.SetValue(ColoreBarreGProperty, value)
        End Set
    End Property

    Public Property ColoreBarreB As Byte
        Get
            Return Me.GetValue(ColoreBarreBProperty)
        End Get
        Set(ByVal value As Byte)
            Me.SetValue(ColoreBarreBProperty, value)
        End Set
    End Property

#End Region

End Class
