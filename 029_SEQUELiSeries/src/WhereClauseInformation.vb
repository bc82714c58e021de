''' <summary>
''' Two holders of a where-clause condition that also act as expression clauses, with WhereText
''' supplying the text for both interfaces. WhereClauseInformation stores the text as given and
''' returns it from ToString. WhereClauseInformationSeperated keeps a left part, an operator and a
''' right part, and builds both WhereText and ToString by joining them with single spaces; for
''' example, A, = and B give "A = B". Parts that are unset format as empty, so an object with no
''' parts set yields two spaces. Both classes carry an IsJoin flag that they only store and return.
''' </summary>
Public Class WhereClauseInformation : Implements IWhereClauseInformation, IExpressionClause
	Private _whereText As String
	Private _isJoin As Boolean

	Public Property WhereText() As String Implements IWhereClauseInformation.WhereText, IExpressionClause.ExpressionText
		Get
			Return _whereText
		End Get
		Set(ByVal Value As String)
			_whereText = Value
		End Set
	End Property

	Public Overrides Function ToString() As String Implements IWhereClauseInformation.ToString
		Return _whereText
	End Function

	Public Property IsJoin() As Boolean Implements IWhereClauseInformation.IsJoin
		Get
			Return _isJoin
		End Get
		Set(ByVal Value As Boolean)
			_isJoin = Value
		End Set
	End Property
End Class

Public Class WhereClauseInformationSeperated : Implements IWhereClauseInformation, IExpressionClause
	Private _leftClause As String
	Private _rightClause As String
	Private _operator As String
	Private _isJoin As Boolean

	Public Sub New()

	End Sub

	Public Property LeftClause() As String
		Get
			Return _leftClause
		End Get
		Set(ByVal Value As String)
			_leftClause = Value
		End Set
	End Property

	Public Property WhereOperator() As String
		Get
			Return _operator
		End Get
		Set(ByVal Value As String)
			_operator = Value
		End Set
	End Property

	Public Property RightClause() As String
		Get
			Return _rightClause
		End Get
		Set(ByVal Value As String)
			_rightClause = Value
		End Set
	End Property

	Public Property WhereText() As String Implements IWhereClauseInformation.WhereText, IExpressionClause.ExpressionText
		Get
			Return GetWhereText()
		End Get
		Set(ByVal Value As String)
			SetWhereParts(Value)
		End Set
	End Property

	Private Function GetWhereText() As String
		Return String.Format("{0} {1} {2}", _leftClause, _operator, _rightClause)
	End Function

	Private Sub SetWhereParts(ByVal setWhereText As String)
		Throw New NotImplementedException("Set Where Parts is not implemented")
	End Sub

	Public Overrides Function ToString() As String Implements IWhereClauseInformation.ToString
		Return GetWhereText()
	End Function

	Public Property IsJoin() As Boolean Implements IWhereClauseInformation.IsJoin
		Get
			Return _isJoin
		End Get
		Set(ByVal Value As Boolean)
			_isJoin = Value
		End Set
	End Property
End Class
