' Holds a keyed collection of SEQUELvariable objects that belong to one SEQUELobject, and runs the
' prompt dialog that fills in their values. The owner must be assigned through the SEQUELObject
' property before Add or ShowPrompt are called: Add copies it onto each new member, and ShowPrompt
' hands it to the form and reads its DashboardHwnd. Lookups and removals pass through validKey, so
' callers use the same names they gave to Add. After prompting, ToParameterString turns the
' collected names and values into a single /SETVAR switch.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

<ComClass(SEQUELvariables.ClassId, SEQUELvariables.InterfaceId, SEQUELvariables.EventsId)> Public Class SEQUELvariables
	Inherits System.MarshalByRefObject
	Implements System.Collections.IEnumerable

	Public Const ClassId As String = "6eb50292-6b39-461f-a8f9-45175de7d0e2"
	Public Const InterfaceId As String = "95706c7c-ded5-4337-a5c3-2b5cb2715d33"
	Public Const EventsId As String = "7ed1762b-0bbd-4607-a517-21ba727c3426"

	'local variable to hold collection
	Private mCol As Collection
	
	''' <summary>
	''' Set only through the Friend SEQUELObject property. While it is Nothing, ShowPrompt fails
	''' when it reads DashboardHwnd.
	''' </summary>
	Private mvarSEQUELObject As SEQUELobject 'local copy
	
	''' <summary>
	''' Every text argument except DesignValue is trimmed before it is stored. The trimmed name is
	''' also the key, so names that differ only by outer spaces collide.
	''' </summary>
	Public Function Add(ByRef VarName As String, ByRef VariableType As SEQUELvariable.ValidVariableTypes, ByRef Length As String, ByRef PromptText As String, ByRef DefaultValue As String, ByRef IntegrityRule As String, ByRef OmitLeading As String, ByRef OmitTrailing As String, ByRef ExtendedHelp As String, Optional ByVal IsNullable As Boolean = False, Optional ByVal DesignValue As String = "") As SEQUELvariable
		'create a new object
		Dim objNewMember As SEQUELvariable
		objNewMember = New SEQUELvariable
		'set the properties passed into the method
        objNewMember.SEQUELObject = mvarSEQUELObject
        objNewMember.VariableName = Trim(VarName)
		objNewMember.VariableType = VariableType
		objNewMember.Length = Trim(Length)
		objNewMember.PromptText = Trim(PromptText)
		objNewMember.DefaultValue = Trim(DefaultValue)
		objNewMember.IntegrityRule = Trim(IntegrityRule)
		objNewMember.OmitLeading = Trim(OmitLeading)
		objNewMember.OmitTrailing = Trim(OmitTrailing)
		objNewMember.ExtendedHelp = Trim(ExtendedHelp)
		objNewMember.IsNullable = IsNullable
        objNewMember.DesignValue = DesignValue

        'add the object to the collection
        mCol.Add(objNewMember, validKey(Trim(VarName)))
		'return the object created
		Add = objNewMember
		
	End Function
	
	Friend Property SEQUELObject() As SEQUELobject
		Get
			SEQUELObject = mvarSEQUELObject
		End Get
		Set(ByVal Value As SEQUELobject)
			mvarSEQUELObject = Value
		End Set
	End Property
	
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As SEQUELvariable
		Get
			'used when referencing an element in the collection
			'vntIndexKey contains either the Index or Key to the collection,
			'this is why it is declared as a Variant
			'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
			On Error Resume Next
			' Under On Error Resume Next, a missing key or an out-of-range index leaves Item as
			' Nothing instead of raising, so callers must test the result.
			Item = mCol.Item(validKey(vntIndexKey))
		End Get
	End Property
	
	Public ReadOnly Property count() As Integer
		Get
			'used when retrieving number of elements in the
			'collection. Syntax: Debug.Print x.Count
			count = mCol.Count
		End Get
	End Property
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		GetEnumerator = mCol.GetEnumerator
	End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)
        mCol.Remove(validKey(vntIndexKey))

	End Sub
	
	Public Sub Clear()
		mCol.Clear()
	End Sub

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
        Dim c As String = "SEQUELvariables"
        ' Reports creation with True; the terminate routine sends the same type name with False.
        VPConnector.ObjectLoaded(c, UpgradeSupport.ObjPtr(Me), True)

    End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

    Private Sub Class_Terminate_Renamed()
        Dim c As String = "SEQUELvariables"
        VPConnector.ObjectLoaded(c, UpgradeSupport.ObjPtr(Me), False)
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    Public Function ShowPrompt(Optional ByRef DesignMode As Boolean = False, Optional ByRef DependencyPrompt As Boolean = False, Optional ByRef SaveVals As Boolean = False, Optional COMFormHwnd As Integer = 0, Optional isReprompt As Boolean = False) As Boolean

        Dim frm As New frmPromptVALVAVIA

        frm.tmpViewObj = mvarSEQUELObject
        frm.DesignMode_Renamed = DesignMode
        frm.DependencyPrompt = DependencyPrompt
        frm.LoadForm()

        ' A positive dashboard handle on the owner replaces any COMFormHwnd the caller passed.
        If mvarSEQUELObject.DashboardHwnd > 0 Then COMFormHwnd = mvarSEQUELObject.DashboardHwnd

        ' When every prompted variable is also counted as already set, no dialog is shown and the
        ' default-button handler runs instead. CanceledPrompt and SaveVarVals are read afterwards
        ' in both cases.
        If frm.PromptedVarCnt - frm.PromptedSetvarCnt > 0 Then
            If COMFormHwnd = 0 Then
                VPConnector.DebugPrint("Showing variable prompt with no owner window.", True)
                frm.ShowDialog()
            Else
                VPConnector.DebugPrint("Showing variable prompt with owner window hwnd: " & COMFormHwnd, True)
                frm.ShowDialog(New WindowWrapper(COMFormHwnd))
            End If
        Else
            frm.cmdDefaultClick()
        End If

        If frm.CanceledPrompt = True Then
            ShowPrompt = False
            ShowPrompt = False
        Else
            ShowPrompt = True
            ' SaveVals is ByRef and is only written when the prompt was not canceled, so after a
            ' cancel the caller keeps its own value.
            SaveVals = frm.SaveVarVals
        End If
        frm.Dispose()


    End Function

    ''' <summary>
    ''' Uses the same show-or-default choice as ShowPrompt, but the form is top-level, only the
    ''' caller's handle is used as owner, and no design or dependency flags are set.
    ''' </summary>
    Public Function ShowPromptFromExcel(COMFormHwnd As Integer) As Boolean

        Dim frm As New frmPromptVALVAVIA
        frm.TopLevel = True


        frm.tmpViewObj = mvarSEQUELObject

        If frm.PromptedVarCnt - frm.PromptedSetvarCnt > 0 Then
            If COMFormHwnd = 0 Then
                VPConnector.DebugPrint("Showing variable prompt with no owner window.", True)
                frm.ShowDialog()
            Else
                VPConnector.DebugPrint("Showing variable prompt with owner window hwnd: " & COMFormHwnd, True)
                frm.ShowDialog(New WindowWrapper(COMFormHwnd))
            End If
        Else
            frm.cmdDefaultClick()
        End If

        If frm.CanceledPrompt Then
            ShowPromptFromExcel = False
        Else
            ShowPromptFromExcel = True
        End If
        frm.Dispose()

    End Function

    Public Function ToParameterString() As String
        ' An empty collection yields an empty string rather than an empty /SETVAR() switch.
        If count = 0 Then
            ToParameterString = ""
        Else
            Dim v As SEQUELvariable
            Dim vv As String = ""
            Dim singleparm As String = ""
            For Each v In Me
                vv = v.VariableValue
                ' In expression values, double quotes become single quotes; then any value that
                ' starts with either quote is wrapped in double quotes. The appended space keeps
                ' Left safe on empty values. Example: A = 10 and expression B = "x" give
                ' /SETVAR((A 10)(B "'x'")).
                If v.VariableType = SEQUELvariable.ValidVariableTypes.Expr Then
                    vv = vv.Replace("""", "'")
                End If
                If Left(vv & " ", 1) = """" Or Left(vv & " ", 1) = "'" Then
                    vv = """" & vv & """"
                End If
                singleparm = singleparm & String.Format("({0} {1})", v.VariableName, vv)
            Next
            singleparm = String.Format("/SETVAR({0})", singleparm)
            ToParameterString = singleparm
        End If

    End Function

End Class
