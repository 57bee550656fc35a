Imports System.Threading

''' <summary>
''' The splash shown while the main form loads. FrmObteTra creates it on the UI thread, shows it
''' with ShowDialog on its own thread (threadSP), sends it messages with UpdateMessage from the UI
''' thread, and ends it with threadSP.Abort().
''' </summary>
Public Class SplashScreen1

    ''' <summary>
    ''' Runs the splash's own message loop on the calling thread. When that thread is aborted, the
    ''' Finally hides and closes the splash, so it does not stay on screen or hold the input.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        Try
            Application.Run(Me)
        Catch ex As ThreadAbortException
        Finally
            Try
                Hide()
                Close()
            Catch
            End Try
        End Try
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' Shows a progress message. Safe from any thread, before the handle exists too, and never
    ''' throws.
    ''' </summary>
    Public Sub UpdateMessage(ByVal message As Object)
        Try
            If IsHandleCreated AndAlso InvokeRequired Then
                BeginInvoke(New Action(Of Object)(AddressOf SetMessage), message)
            Else
                SetMessage(message)
            End If
        Catch
        End Try
    End Sub

    Private Sub SetMessage(ByVal message As Object)
        LblMessage.Text = CStr(message)
    End Sub

End Class
