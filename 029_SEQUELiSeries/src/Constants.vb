''' <summary>
''' String constants for the user selection list. CustomStar and Custom differ only by the
''' leading asterisk, so comparisons must use the exact constant intended.
''' </summary>
Public Class Constants

#Region "User selection list related"

#Region "Parameter values for Load Data Request user selection"
    ''' <summary>"User library list" indicator.</summary>
    ''' <remarks>Flag if current connection specifies user's library list on construction of the SEQUELconnection 
    ''' object when user doesn't specify a specific library for object selection.</remarks>
    Public Const StarUserLibrary As String = "*USRLIBL"

    ''' <summary>The *CUSTOM special value.</summary>
    ''' <remarks>Not the same as "Customized List of Earlier Release", which is handled as a display option.</remarks>
    Public Const CustomStar As String = "*CUSTOM"

    ''' <summary>Type of user selection list to be loaded.</summary>
    ''' <remarks>Currently "Custom ..."is the only value specific to SEQUEL2.</remarks>
    Public Const Custom As String = "CUSTOM"
#End Region

#End Region

End Class
