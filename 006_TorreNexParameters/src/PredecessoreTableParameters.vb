' Parameter objects for loading Predecessore data, all derived from DataTableParameter through the
' abstract PredecessoreTableBaseParameter. Most classes carry a single Integer key.
' PredecessoreLoadSingoloTableParameter instead holds six Integers: intIDItem, intIDSubitem1 and
' intIDSubitem2, plus the three matching Predecessore IDs. One request can therefore name both
' sides of a predecessor link at once. Every constructor is Friend, which limits creation to this
' assembly, while the Overridable properties let any holder overwrite values later without checks.
Imports Framework.Parameters

#Region "PredecessoreTableBaseParameter"
''' <summary>
''' Only a Friend constructor is declared, so classes outside this assembly cannot subclass this
''' base.
''' </summary>
Public MustInherit Class PredecessoreTableBaseParameter
	Inherits DataTableParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "PredecessoreLoadTableParameter"
''' <summary>
''' Adds no filter; its type alone sets it apart from the keyed requests below.
''' </summary>
Public Class PredecessoreLoadTableParameter
	Inherits PredecessoreTableBaseParameter
	
	Friend Sub New()
	End Sub
	
End Class
#End Region

#Region "PredecessoreLoadSingoloTableParameter"
''' <summary>
''' The only class in this file with more than one key. It holds three IDs on the item side and
''' three on the Predecessore side, each exposed as its own Overridable property.
''' </summary>
Public Class PredecessoreLoadSingoloTableParameter
	Inherits PredecessoreTableBaseParameter
	
	''' <summary>
	''' The field order matches the constructor's parameter order. All six are Integer, so swapping
	''' two arguments still compiles and silently stores the IDs in the wrong fields.
	''' </summary>
	Private _intIDItem As Integer
       Private _intIDSubitem1 As Integer
       Private _intIDSubitem2 As Integer
	Private _intIDItemPredecessore As Integer
       Private _intIDSubitem1Predecessore As Integer
       Private _intIDSubitem2Predecessore As Integer
	
       ''' <summary>
       ''' Each argument goes to the field of the same name, in declaration order. For example,
       ''' New(1, 2, 3, 4, 5, 6) gives intIDItem 1, intIDSubitem1 2, intIDSubitem2 3,
       ''' intIDItemPredecessore 4, intIDSubitem1Predecessore 5 and intIDSubitem2Predecessore 6.
       ''' </summary>
       Friend Sub New(ByVal intIDItem As Integer, ByVal intIDSubitem1 As Integer, ByVal intIDSubitem2 As Integer, ByVal intIDItemPredecessore As Integer, ByVal intIDSubitem1Predecessore As Integer, ByVal intIDSubitem2Predecessore As Integer)
           ' This explicit call runs the Friend parameterless base constructor; VB would insert
           ' the same call implicitly if the line were removed.
           MyBase.New()
           _intIDItem = intIDItem
           _intIDSubitem1 = intIDSubitem1
           _intIDSubitem2 = intIDSubitem2
           _intIDItemPredecessore = intIDItemPredecessore
           _intIDSubitem1Predecessore = intIDSubitem1Predecessore
           _intIDSubitem2Predecessore = intIDSubitem2Predecessore
       End Sub

	Public Overridable Property intIDItem() As Integer
		Get
			Return _intIDItem
		End Get
		Set 
			_intIDItem = value
		End Set
	End Property
       ''' <summary>
       ''' Declared without empty parentheses, unlike its neighbours; VB treats both forms of a
       ''' parameterless property the same.
       ''' </summary>
       Public Overridable Property intIDSubitem1 As Integer
           Get
               Return _intIDSubitem1
           End Get
           Set(value As Integer)
               _intIDSubitem1 = value
           End Set
       End Property
       Public Overridable Property intIDSubitem2() As Integer
           Get
               Return _intIDSubitem2
           End Get
           Set(value As Integer)
               _intIDSubitem2 = value
           End Set
       End Property
	Public Overridable Property intIDItemPredecessore() As Integer
		Get
			Return _intIDItemPredecessore
		End Get
		Set 
			_intIDItemPredecessore = value
		End Set
	End Property

       Public Overridable Property intIDSubitem1Predecessore() As Integer
           Get
               Return _intIDSubitem1Predecessore
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem1Predecessore = value
           End Set
       End Property

       ''' <summary>
       ''' Its Set block uses the implicit value parameter, while the Subitem1Predecessore setter
       ''' just above declares it; both forms behave alike.
       ''' </summary>
       Public Overridable Property intIDSubitem2Predecessore() As Integer
		Get
               Return _intIDSubitem2Predecessore
		End Get
		Set 
               _intIDSubitem2Predecessore = value
		End Set
	End Property
	
End Class
#End Region

#Region "PredecessoreLoadByIDProgettoTableParameter"
''' <summary>
''' Single-key request filtered by project ID.
''' </summary>
Public Class PredecessoreLoadByIDProgettoTableParameter
	Inherits PredecessoreTableBaseParameter
	
	Private _intIDProgetto As Integer
	
	Friend Sub New(ByVal intIDProgetto As Integer)
		_intIDProgetto = intIDProgetto
	End Sub
	
	Public Overridable Property intIDProgetto() As Integer
		Get
			Return _intIDProgetto
		End Get
		Set 
			_intIDProgetto = value
		End Set
	End Property
	
End Class
#End Region

#Region "PredecessoreLoadByIdPredecessoreTableParameter"
''' <summary>
''' Holds one intIDPredecessore value, a single ID rather than the six-part key of the Singolo
''' class.
''' </summary>
Public Class PredecessoreLoadByIdPredecessoreTableParameter
	Inherits PredecessoreTableBaseParameter
	
	Private _intIDPredecessore As Integer
	
	Friend Sub New(ByVal intIDPredecessore As Integer)
		_intIDPredecessore = intIDPredecessore
	End Sub
	
	Public Overridable Property intIDPredecessore() As Integer
		Get
			Return _intIDPredecessore
		End Get
		Set 
			_intIDPredecessore = value
		End Set
	End Property
	
End Class
#End Region

   #Region "PredecessoreLoadByIDSubitem1TableParameter"
   ''' <summary>
   ''' The Subitem1 and Subitem2 classes below carry one Integer each; only the class type and
   ''' property name show which level the ID belongs to.
   ''' </summary>
   Public Class PredecessoreLoadByIDSubitem1TableParameter
       Inherits PredecessoreTableBaseParameter

       Private _intIDSubitem1 As Integer

       Friend Sub New(ByVal intIDSubitem1 As Integer)
           _intIDSubitem1 = intIDSubitem1
       End Sub

       Public Overridable Property intIDSubitem1() As Integer
           Get
               Return _intIDSubitem1
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem1 = value
           End Set
       End Property

   End Class
#End Region

   #Region "PredecessoreLoadByIDSubitem2TableParameter"
   Public Class PredecessoreLoadByIDSubitem2TableParameter
       Inherits PredecessoreTableBaseParameter

       Private _intIDSubitem2 As Integer

       Friend Sub New(ByVal intIDSubitem2 As Integer)
           _intIDSubitem2 = intIDSubitem2
       End Sub

       Public Overridable Property intIDSubitem2() As Integer
           Get
               Return _intIDSubitem2
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem2 = value
           End Set
       End Property

   End Class
#End Region

#Region "PredecessoreLoadByIDItemTableParameter"
''' <summary>
''' Filters on the item side via intIDItem, whereas the next class carries intIDItemPredecessore.
''' Both hold one Integer, so picking the wrong class still compiles.
''' </summary>
Public Class PredecessoreLoadByIDItemTableParameter
	Inherits PredecessoreTableBaseParameter
	
	Private _intIDItem As Integer
	
	Friend Sub New(ByVal intIDItem As Integer)
		_intIDItem = intIDItem
	End Sub
	
	Public Overridable Property intIDItem() As Integer
		Get
			Return _intIDItem
		End Get
		Set 
			_intIDItem = value
		End Set
	End Property
	
End Class
#End Region

   #Region "PredecessoreLoadByIDItemPredecessoreTableParameter"
   Public Class PredecessoreLoadByIDItemPredecessoreTableParameter
       Inherits PredecessoreTableBaseParameter

       Private _intIDItemPredecessore As Integer

       Friend Sub New(ByVal intIDItemPredecessore As Integer)
           _intIDItemPredecessore = intIDItemPredecessore
       End Sub

       Public Overridable Property intIDItemPredecessore() As Integer
           Get
               Return _intIDItemPredecessore
           End Get
           Set(ByVal value As Integer)
               _intIDItemPredecessore = value
           End Set
       End Property

   End Class
#End Region

   #Region "PredecessoreLoadByIDSubitem1PredecessoreTableParameter"
   ''' <summary>
   ''' Keys on the predecessor-side Subitem1 ID, which is the counterpart of
   ''' PredecessoreLoadByIDSubitem1TableParameter.
   ''' </summary>
   Public Class PredecessoreLoadByIDSubitem1PredecessoreTableParameter
       Inherits PredecessoreTableBaseParameter

       Private _intIDSubitem1Predecessore As Integer

       Friend Sub New(ByVal intIDSubitem1Predecessore As Integer)
           _intIDSubitem1Predecessore = intIDSubitem1Predecessore
       End Sub

       Public Overridable Property intIDSubitem1Predecessore() As Integer
           Get
               Return _intIDSubitem1Predecessore
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem1Predecessore = value
           End Set
       End Property

   End Class
#End Region

   #Region "PredecessoreLoadByIDSubitem2PredecessoreTableParameter"
   ''' <summary>
   ''' Keys on the predecessor-side Subitem2 ID, which is the counterpart of
   ''' PredecessoreLoadByIDSubitem2TableParameter.
   ''' </summary>
   Public Class PredecessoreLoadByIDSubitem2PredecessoreTableParameter
       Inherits PredecessoreTableBaseParameter

       Private _intIDSubitem2Predecessore As Integer

       Friend Sub New(ByVal intIDSubitem2Predecessore As Integer)
           _intIDSubitem2Predecessore = intIDSubitem2Predecessore
       End Sub

       Public Overridable Property intIDSubitem2Predecessore() As Integer
           Get
               Return _intIDSubitem2Predecessore
           End Get
           Set(ByVal value As Integer)
               _intIDSubitem2Predecessore = value
           End Set
       End Property

   End Class
#End Region
