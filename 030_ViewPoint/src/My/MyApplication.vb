' Handles the application's lifetime events. At startup, a topmost splash form is shown when the
' command line is empty or "/Z". At shutdown, the code logs, tries a server logout and clears
' temporary files, discarding any error. Unhandled exceptions go through two stages of prompts,
' driven by two flags that persist between calls.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Set only after the user chooses to exit after an error, so any later exception gets the
        ''' second prompt instead of the first.
        ''' </summary>
        Private _closing As Boolean
        ''' <summary>
        ''' Once set, exceptions raised after _closing is set produce no log entry and no prompt.
        ''' </summary>
        Private _ignore As Boolean

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            Try
                Dim c As String = "Application_Shutdown"
                ViewPoint.modViewPoint.DebugPrint(c)
                ' Logout has its own Try so that a failed logout still lets clearTempFiles run.
                Try
                    ViewPoint.modDesignCommon.ActiveConnections.SwsServer.Logout()
                Catch ex As Exception
                End Try
                ViewPoint.ParseParameters.clearTempFiles()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim c As String = Trim(UCase(Command()))
            ' With no arguments the trimmed string is empty, which VB treats as equal to Nothing.
            ' Because the text is upper-cased, "/z" also matches.
            If c = Nothing OrElse c = "/Z" Then
                My.Forms.frmSplash.TopMost = True
                My.Forms.frmSplash.Show()
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim c As String
            If Not _closing Then
                c = String.Format("An error has occurred in ViewPoint.{0}This may make ViewPoint unstable. Do you want to close ViewPoint?{1}{2}", vbCrLf, vbCrLf & vbCrLf, e.Exception.ToString())
                Try
                    ViewPoint.modViewPoint.DebugPrint(c)
                Catch ex As Exception
                End Try
                ' Answering No keeps the application running and leaves _closing false, so the
                ' next error shows this same first prompt again.
                If MessageBox.Show(c, "ViewPoint", MessageBoxButtons.YesNo, MessageBoxIcon.Hand) = DialogResult.No Then
                    e.ExitApplication = False
                    Return
                End If
                e.ExitApplication = True
                _closing = True
                Return
            End If
            If Not _ignore Then
                c = String.Format("Another error has occurred in ViewPoint.{0}Do you want to continue and ignore new errors?{1}{2}", vbCrLf, vbCrLf & vbCrLf, e.Exception.ToString())
                Try
                    ViewPoint.modViewPoint.DebugPrint(c)
                Catch ex As Exception
                End Try
                If MessageBox.Show(c, "ViewPoint", MessageBoxButtons.YesNo, MessageBoxIcon.Hand) = DialogResult.Yes Then
                    _ignore = True
                End If
            End If
        End Sub
    End Class
End Namespace
