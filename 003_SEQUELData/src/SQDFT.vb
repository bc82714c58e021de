Option Strict Off
Option Explicit On

''' <summary>
''' The user's defaults on the host (GETDFT/SETDFT *CURRENT): each field holds the fixed-width
''' text of its place in the 500-byte record, see SEQUELconnection.GetUserDft and SetUserDft.
''' </summary>
Public Structure SQDFT
    ''' <summary>
    ''' All fields are Strings that start as Nothing until filled. As a Structure, SQDFT is copied
    ''' on assignment, so changing a field of a copy leaves the original untouched. Any numeric
    ''' content stays text until a caller converts it.
    ''' </summary>
    Public Msg1 As String
    Public Dec1 As String
    Public Uniq1 As String
    Public Jtyp1 As String
    Public Jord1 As String
    Public PAut1 As String
    Public FormL As String
    Public FormW As String
    Public OverFL As String
    Public LPI As String
    Public CPI As String
    Public Summry As String
    Public OutQNM As String
    Public OutQLB As String
    Public CpyCnt As String
    Public Hold As String
    Public Save As String
    Public FormTyp As String
    Public MbrOpt As String
    Public NbrRcd As String
    Public ObjAut As String
    Public DatFmt As String
    Public DatSep As String
    Public TimFmt As String
    Public TimSep As String
    Public AstLvl As String
    Public DFrmLb As String
    Public DChgAu As String
    Public DFLibl As String
    Public Audit As String
    Public RNPF3 As String
    Public RNPF5 As String
    Public RNPF11 As String
    Public RNPF15 As String
    Public RNPF16 As String
    Public RNPF18 As String
    Public RNPF23 As String
    Public RepRun As String
    Public CHDJbN As String
    Public CHDJbL As String
    Public CHDOpF As String
    Public CHDOpL As String
    Public CHDOpM As String
    Public PrvLib As String
    Public PrvObj As String
    Public AlwCmd As String
    Public DCrtLb As String
    Public DOutLb As String
    Public DChgDf As String
    Public DUpdDa As String
    Public JobQNm As String
    Public JobQLb As String
    Public AllowDesign As String
    Public HostFileName As String
    Public HostFileLib As String
    Public HostFileMbr As String
    Public DataBase As String
    Public Syntax As String
    Public RepositoryLib As String
    Public TemplateLib As String
End Structure
