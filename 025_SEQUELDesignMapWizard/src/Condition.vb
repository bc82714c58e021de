''' <summary>
''' Value type naming one comparison operator by its symbol text. The six operators are shared
''' read-only instances built through the private constructor. Equals, GetHashCode, = and &lt;&gt;
''' all compare only Name, and ToString returns it, so a condition turns straight into operator
''' text: GreaterThanEqualTo gives "&gt;=".
''' </summary>
Public Structure Condition

#Region " Fields "

    Private _name As String

    Public Shared ReadOnly Equality As Condition = New Condition("=")
    Public Shared ReadOnly LessThen As Condition = New Condition("<")
    Public Shared ReadOnly GreaterThan As Condition = New Condition(">")
    Public Shared ReadOnly NotEqual As Condition = New Condition("<>")
    Public Shared ReadOnly LessThanEqualTo As Condition = New Condition("<=")
    Public Shared ReadOnly GreaterThanEqualTo As Condition = New Condition(">=")
    ''' <summary>
    ''' Left at the default value, so its Name is Nothing; VB string comparison treats Nothing like
    ''' "", so it equals a condition whose Name is empty.
    ''' </summary>
    Public Shared ReadOnly Any As Condition

#End Region

#Region " Properties "

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public ReadOnly Property Self() As Condition
        Get
            Return Me
        End Get
    End Property

#End Region

#Region " Constructors "

    Private Sub New(ByVal setName As String)
        _name = setName
    End Sub

#End Region

#Region " Overrides "

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Only a boxed Condition can match; a MarkerType with the same name is not equal.
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False
        If DirectCast(obj, Condition).Name = Name Then Return True
        Return False
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Name.GetHashCode
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function

    Public Shared Operator =(ByVal condition1 As Condition, ByVal condition2 As Condition) As Boolean
        Return condition1.Equals(condition2)
    End Operator

    Public Shared Operator <>(ByVal condition1 As Condition, ByVal condition2 As Condition) As Boolean
        Return Not condition1.Equals(condition2)
    End Operator

#End Region

End Structure
