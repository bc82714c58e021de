''' <summary>
''' Value type naming a marker style, with four shared instances: DefaultMarker, Standard, Color and
''' Custom. Equality, =, &lt;&gt; and the hash depend only on Name, and ToString returns it. So a
''' MarkerType whose Name is set to "Color" equals MarkerType.Color.
''' </summary>
Public Structure MarkerType

#Region " Fields "

    Private _name As String

#End Region

#Region " Constructors "

    Private Sub New(ByVal setName As String)
        Name = setName
    End Sub

#End Region

#Region " Methods "

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Only a boxed MarkerType can match; a Condition with the same name is not equal.
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False
        If DirectCast(obj, MarkerType).Name = Name Then Return True
        Return False
    End Function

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


#End Region

#Region " Public Shared Fields "

    ''' <summary>
    ''' Built through the private constructor; other names come only from setting Name on a default
    ''' value.
    ''' </summary>
    Public Shared ReadOnly DefaultMarker As MarkerType = New MarkerType("Default")
    Public Shared ReadOnly Standard As MarkerType = New MarkerType("Standard")
    Public Shared ReadOnly Color As MarkerType = New MarkerType("Color")
    Public Shared ReadOnly Custom As MarkerType = New MarkerType("Custom")

#End Region

#Region " Public Methods "

#Region " Overrides "

    Public Overrides Function GetHashCode() As Int32
        ' A default MarkerType has no Name; it hashes like an empty name, as Equals treats them alike.
        Return If(Name, String.Empty).GetHashCode
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function

#End Region

#End Region

#Region " Public Shared Methods "

    Public Shared Operator =(ByVal marker1 As MarkerType, ByVal marker2 As MarkerType) As Boolean
        Return marker1.Equals(marker2)
    End Operator

    Public Shared Operator <>(ByVal marker1 As MarkerType, ByVal marker2 As MarkerType) As Boolean
        Return Not marker1.Equals(marker2)
    End Operator

#End Region

End Structure
