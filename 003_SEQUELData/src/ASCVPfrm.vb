' Shows the SQL statement of the shared SEQUELobject in a rich-text box, formatted to fit the
' box's current width. Load first sets tab stops and, when ParseLocal is true, hands the box's
' font and width to the object. Then showFormattedSQL writes the formatted text, and every resize
' repeats that formatting. The first activation with an object present records the object's
' SQLFrameSize, and closing writes that value back, because resizing can overwrite it while the
' form is open. tmpObject is shared, so a caller assigns it before showing the form; with no
' object set, no text is shown and the frame size is left alone.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class ASCVPfrm
    Inherits System.Windows.Forms.Form
    Public Shared tmpObject As SEQUELobject
    ''' <summary>
    ''' Frame size read from tmpObject at activation, kept so the Closed handler can restore it.
    ''' </summary>
    Dim currentFrameSize As Integer

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        ' The instance becomes DefInstance when DefInstance itself is creating it, or, failing
        ' that, when this form is the type that holds the assembly's entry point.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any exception from the entry-point lookup, such as reading DeclaringType of a
                ' Nothing EntryPoint, is swallowed and leaves DefInstance unset.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As ASCVPfrm
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As ASCVPfrm
        Get
            ' Lazily creates a new form when none exists or the last one was disposed; the flag
            ' tells the constructor to register the new instance.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New ASCVPfrm()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As ASCVPfrm)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub ASCVPfrm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' A Static local keeps its value between calls on this instance. Once it is set, later
        ' activations exit at the first test, so the frame size is captured only on the first
        ' activation that finds an object.
        Static InActivate As Boolean

        If InActivate Then Exit Sub
        InActivate = True

        Top = 0

        If tmpObject Is Nothing Then
            InActivate = False
            Exit Sub
        End If
        currentFrameSize = tmpObject.SQLFrameSize

    End Sub

    Private Sub ASCVPfrm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        setupRTBforParse()
        showFormattedSQL()
    End Sub

    Private Sub ASCVPfrm_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        showFormattedSQL()

    End Sub
    Private Sub showFormattedSQL()

        If tmpObject Is Nothing Then Exit Sub

        If ParseLocal Then
            tmpObject.SQLfmtWidth = VB6.PixelsToTwipsX(rtbSQL.Width)

        Else
            ' Otherwise the width becomes a column count: the box width in twips divided by the
            ' width of one X. At 96 DPI a 400-pixel box is 6000 twips, and with an X measuring 120
            ' that gives 50 columns.
            tmpObject.SQLFrameSize = CShort(VB6.PixelsToTwipsX(rtbSQL.Width) / TextWidth("X", Me))
        End If

        ' Replacing the whole selection swaps in the formatted statement in one step; an empty
        ' result falls back to the raw sqlStmt, so the box shows the unformatted statement
        ' instead.
        rtbSQL.SelectionStart = 0
        rtbSQL.SelectionLength = Len(rtbSQL.Text)
        rtbSQL.SelectedText = tmpObject.sqlStmtFormatted(Nothing)
        If rtbSQL.Text = "" Then
            rtbSQL.Text = tmpObject.sqlStmt
        End If
        ' Collapses the selection so the text is not left highlighted and the caret sits at the
        ' start.
        rtbSQL.SelectionStart = 0
        rtbSQL.SelectionLength = 0
    End Sub

    Private Sub ASCVPfrm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        If tmpObject Is Nothing Then Exit Sub
        ' Restores the frame size seen at activation, undoing any column counts that resizes wrote
        ' while the form was open.
        tmpObject.SQLFrameSize = CShort(currentFrameSize)

    End Sub

    Private Sub setupRTBforParse()
        Dim i As Short
        Dim j As Single
        Dim tabs(25) As Integer

        If ParseLocal Then
            ' The object is given the box's font and width so its formatting can fit the box.
            If tmpObject IsNot Nothing Then
                tmpObject.SQLfmtFont = rtbSQL.Font
                tmpObject.SQLfmtWidth = VB6.PixelsToTwipsX(rtbSQL.Width)
            End If
            ' Need to change the rtb so that it does not format words.
            ' To do this the option to auto format will need to be turned off.
            ' This is done by setting the MULTILINE option to false - BUT it can only be
            '  done at design time...  This does not allow us to reset it so that the setting
            '   for 320 type screens is done correctly.
            j = TextWidth("XX", Me)
            ' Tab stops are placed every two X widths; with a pair measuring 16, stops fall at 16,
            ' 32 and so on, up to 400 for the 25th.
            For i = 1 To 25
                tabs(i - 1) = CInt(j * i)
            Next
            rtbSQL.SelectionTabs = tabs
        End If
    End Sub

    Private Sub rtbSQL_TextChanged(sender As Object, e As EventArgs) Handles rtbSQL.TextChanged

    End Sub
End Class
