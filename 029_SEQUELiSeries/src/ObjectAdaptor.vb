Imports SEQUEL.Data
Imports SEQUEL.Common.Utilities

''' <summary>
''' Creates, copies and removes SEQUEL objects on connections reached through the wrapped system
''' adaptor, and runs scripts synchronously through RunScriptProxy.
''' </summary>
Public Class ObjectAdaptor
     Implements IObjectAdaptor, IDisposable

#Region "Variables"
    ''' <summary>
    ''' Set by the constructor and set to Nothing by Dispose; after that, CreateObject catches the
    ''' resulting exception and returns Nothing.
    ''' </summary>
    Private _systemAdaptor As ISystemAdaptor
#End Region

#Region "Constructor"
    Public Sub New(ByVal setSystemAdaptor As ISystemAdaptor)
        _systemAdaptor = setSystemAdaptor
    End Sub
#End Region

#Region "Public Methods"
    Public Function CreateObject(ByVal systemName As String, _
                                 ByVal libraryName As String, _
                                 ByVal objectName As String) As SEQUELobject _
        Implements IObjectAdaptor.CreateObject

        ' No template is passed, so the object is added with the collection's default type and
        ' nothing is copied into it.
        Return CreateObject(systemName, libraryName, objectName, Nothing)
    End Function

    Public Function CreateObject(ByVal systemName As String, _
                                 ByVal libraryName As String, _
                                 ByVal objectName As String, ByVal existingObject As SEQUELobject) As SEQUELobject _
        Implements IObjectAdaptor.CreateObject

        ' Any exception is logged through DebugPrint under the global policy and becomes a Nothing
        ' result, so callers must test for Nothing instead of catching.
        Try
            Dim newObject As SEQUELobject = Nothing
            ' If the connection cannot be opened, the result is Nothing and no exception is
            ' raised.
            If _systemAdaptor.OpenConnection(systemName) Then
                Dim connection As SEQUELconnection = _systemAdaptor.FindConnection(systemName)
                If connection IsNot Nothing Then
                    If existingObject Is Nothing Then
                        newObject = connection.SEQUELobjects.Add(libraryName, objectName)
                    Else
                        ' With a template, the new object gets the template's ObjectType, so the
                        ' type-specific copying below (table dimensions, report files) matches it.
                        newObject = connection.SEQUELobjects.Add(libraryName, objectName, existingObject.ObjectType)
                    End If

                End If

                ' This runs even when no connection was found; newObject is then Nothing, and
                ' CopySourceObjectProperties throws ArgumentNullException, which the Catch turns
                ' into a Nothing result.
                If existingObject IsNot Nothing Then CopySEQUELObject(newObject, existingObject)
            End If
            Return newObject
        Catch ex As Exception
            Utility.DebugPrint(ex, Utility.NotifyPolicy.GlobalPolicy)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Differs from CreateObject only in that the object is always added without the template's
    ''' ObjectType; the template's variables and properties are still copied.
    ''' </summary>
    Public Function CreateObjectSafe(ByVal systemName As String, _
                                     ByVal libraryName As String, _
                                     ByVal objectName As String, ByVal existingObject As SEQUELobject) As SEQUELobject _
        Implements IObjectAdaptor.CreateObjectSafe
        Try
            Dim newObject As SEQUELobject = Nothing
            If _systemAdaptor.OpenConnection(systemName) Then
                Dim connection As SEQUELconnection = _systemAdaptor.FindConnection(systemName)
                If connection IsNot Nothing Then
                    newObject = connection.SEQUELobjects.Add(libraryName, objectName)
                End If
                If existingObject IsNot Nothing Then CopySEQUELObject(newObject, existingObject)
            End If
            Return newObject
        Catch ex As Exception
            Utility.DebugPrint(ex, Utility.NotifyPolicy.GlobalPolicy)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Variables are copied first and properties second; a Nothing argument is skipped silently by
    ''' the variable copy but makes the property copy throw.
    ''' </summary>
    Public Shared Sub CopySEQUELObject(ByVal targetObject As SEQUELobject, _
                                       ByVal sourceObject As SEQUELobject)

        CopySourceObjectsVariables(targetObject, sourceObject)
        CopySourceObjectProperties(targetObject, sourceObject)


    End Sub

    Public Shared Sub CopySourceObjectsVariables(ByVal targetObject As SEQUELobject, _
                                                ByVal sourceObject As SEQUELobject)

        ' When the source has no variables, the target's existing variables are left untouched
        ' rather than cleared.
        If targetObject IsNot Nothing AndAlso sourceObject IsNot Nothing AndAlso _
            sourceObject.SEQUELvariables.count > 0 Then
            ' Clearing first makes the target end up with exactly the source's variables instead
            ' of a merge.
            targetObject.SEQUELvariables.Clear()
            Dim sourceVariable As SEQUELvariable
            ' This collection is indexed from 1, unlike TableDimensions below, which is read from
            ' 0 to count - 1.
            For subscript As Integer = 1 To sourceObject.SEQUELvariables.count
                sourceVariable = sourceObject.SEQUELvariables.Item(subscript)
                With sourceVariable
                    Dim targetVariable As SEQUELvariable = targetObject.SEQUELvariables _
                                                .Add(.VariableName, .VariableType, .Length, .PromptText, .DefaultValue, _
                                                     .IntegrityRule, .OmitLeading, .OmitTrailing, .ExtendedHelp)
                    ' If Add returns Nothing for a variable, its value is skipped and the loop
                    ' goes on with the next one.
                    If targetVariable IsNot Nothing Then
                        ' The current value is set separately because Add takes only the
                        ' variable's definition.
                        targetVariable.VariableValue = .VariableValue
                    End If
                End With
            Next
        End If


    End Sub

    Public Shared Sub CopySourceObjectProperties(ByVal targetObject As SEQUELobject, _
                                           ByVal sourceObject As SEQUELobject)
        If targetObject Is Nothing OrElse sourceObject Is Nothing Then Throw New ArgumentNullException(My.Resources.ExceptionTargetSourceNull)

        With targetObject
            .ExecJoinType = sourceObject.ExecJoinType
            .DataBase = sourceObject.DataBase
            .ExecAllowCopy = sourceObject.ExecAllowCopy
            .ExecDateFmt = sourceObject.ExecDateFmt
            .ExecDateSep = sourceObject.ExecDateSep
            .ExecIgnDecErr = sourceObject.ExecIgnDecErr
            .ExecJoinOrder = sourceObject.ExecJoinOrder
            .ExecOptimize = sourceObject.ExecOptimize
            .ExecTimeFmt = sourceObject.ExecTimeFmt
            .ExecTimeSep = sourceObject.ExecTimeSep
            .ExecUniqueKey = sourceObject.ExecUniqueKey
            .RunUsingSQL = sourceObject.RunUsingSQL
            .sqlStmt = sourceObject.sqlStmt
        End With


        ' Only the source's ObjectType is checked; the target's type is not changed here, so table
        ' dimensions are copied whenever the source is a Table.
        If sourceObject.ObjectType = SEQUELobject.ObjectTypeEnum.Table Then
            'SEQUELtable specific properties:
            CopyTableDimensions(targetObject, sourceObject)
        End If

        If sourceObject.ObjectType = SEQUELobject.ObjectTypeEnum.ClientReport Then
            ' Report file names are copied only for client reports.
            targetObject.ReportDataFile = sourceObject.ReportDataFile
            targetObject.ReportDefFile = sourceObject.ReportDefFile
        End If


    End Sub

    Public Shared Sub CopyTableDimensions(ByVal targetObject As SEQUELobject, ByVal sourceObject As SEQUELobject)
        If targetObject Is Nothing OrElse sourceObject Is Nothing Then Throw New ArgumentNullException(My.Resources.ExceptionTargetSourceNull)

        ' RemoveAll first makes the dimensions replace the target's instead of being appended to
        ' them.
        targetObject.TableDimensions.RemoveAll()

        Dim sourceDimension As TableDimension
        Dim targetDimension As TableDimension
        For subscript As Integer = 0 To sourceObject.TableDimensions.count - 1
            sourceDimension = sourceObject.TableDimensions.Item(subscript)
            ' Each dimension is a new instance filled field by field, so target and source do not
            ' share TableDimension objects.
            targetDimension = New TableDimension
            With sourceDimension
                targetDimension.fieldName = .fieldName
                targetDimension.FieldType = .FieldType
                targetDimension.FieldLen = .FieldLen
                targetDimension.Heading1 = .Heading1
                targetDimension.Heading2 = .Heading2
                targetDimension.Heading3 = .Heading3
                targetDimension.SeqNum = .SeqNum
                targetDimension.Break = .Break
                targetDimension.BreakText = .BreakText
            End With
            ' Each dimension is keyed by its field name in the target collection.
            targetObject.TableDimensions.Add(targetDimension, targetDimension.fieldName)
        Next
    End Sub

    Public Sub RemoveObject(ByVal objectToRemove As SEQUELobject) Implements IObjectAdaptor.RemoveObject
        ' Removal goes through the object's own connection by its ObjectID, without the system
        ' adaptor, so it still works after Dispose; a Nothing argument throws.
        objectToRemove.SEQUELconnection.SEQUELobjects.Remove(objectToRemove.ObjectID)
    End Sub

    Public Function RunScript(ByVal script As SEQUELobject) As String Implements IObjectAdaptor.RunScript
        Dim proxy As New RunScriptProxy
        ' The script runs with message level 0 and no callback or state; the cast requires the
        ' adaptor to be the concrete SystemAdaptor.
        Dim asyncResult As IAsyncResult = proxy.BeginInvoke(script, CType(_systemAdaptor, SystemAdaptor), 0, Nothing, Nothing)
        ' The wait below relies on BeginInvoke returning a RunScriptProxyResults.
        Dim result As RunScriptProxyResults = TryCast(asyncResult, RunScriptProxyResults)
        ' Blocking here makes RunScript synchronous; for a Nothing script the handle starts
        ' signaled, so this returns at once.
        result.AsyncWaitHandle.WaitOne()
        ' Returns the text gathered through AddErrorMessage.
        Return result.ErrorMessage
    End Function
#End Region

#Region "Dispose"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Only the reference is dropped; the adaptor itself is not disposed here.
                _systemAdaptor = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose, IObjectAdaptor.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
