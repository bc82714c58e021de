Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility

#Region "Imports"

#End Region
Partial Public Class SEQUELconnection
	Inherits System.MarshalByRefObject

#Region "Properties"

#End Region

#Region "methods"

#End Region

End Class

#Region "Enums"
#End Region

#Region "support classes"
#End Region
