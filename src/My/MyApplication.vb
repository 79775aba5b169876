' Handles any unhandled exception by asking the user whether to continue, and ends the program
' when they decline. The handler calls ShowErrorMessage, which gathers the messages of the inner
' exception chain and a condensed call list from all stack traces. It then shows a task dialog
' with Yes and No buttons. If building or showing that dialog throws, the handler falls back to a
' plain message box that asks the same question.
Imports NORNERIO.Standard.Components
Imports Microsoft.Samples

Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Try
                With e
                    ' ExitApplication becomes True exactly when ShowErrorMessage reports that the
                    ' user did not choose to continue.
                    .ExitApplication = ShowErrorMessage(.Exception)
                End With
            Catch ex As Exception
                ' In this fallback, answering No ends the program and Yes keeps it running.
                e.ExitApplication = MessageBox.Show("Bei der Programmausführung ist ein unbehandelter Fehler aufgetreten." & vbCrLf & vbCrLf & "Fehlermeldung:" & vbCrLf & e.Exception.Message & vbCrLf & vbCrLf & "Möchten Sie die Programmausführung fortsetzen?", "Unbehandelte Ausnahme", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No
            End Try
        End Sub

        ''' <summary>
        ''' Returns True when the program should end. Any failure inside is thrown on, so the
        ''' handler's plain message box asks instead.
        ''' </summary>
        Private Function ShowErrorMessage(ByRef exc As Exception) As Boolean
            Dim callerTrace As New StackTrace()
            Dim cause As String = ""
            Dim callList As String = ""
            Dim messages As New System.Text.StringBuilder()
            Dim traces As New System.Text.StringBuilder()
            Dim done As Boolean = False
            Dim current As Exception = exc
            Dim lines() As String
            Dim previous As String = ""
            Try
                Dim line As String
                Dim answer As Integer
                Dim callerMethod As String = callerTrace.GetFrame(1).GetMethod().Name
                Dim callerClass As String = callerTrace.GetFrame(1).GetMethod().ReflectedType.FullName
                ' The outer exception's trace is the bottom block, and each inner trace is
                ' inserted above it, so the innermost trace ends up first.
                traces.Append(exc.StackTrace.ToString())
                Do While Not done
                    If current IsNot Nothing Then
                        If current.InnerException IsNot Nothing Then
                            ' An inner message is skipped when its text already occurs anywhere in
                            ' the collected messages. The outer message is not collected here
                            ' because it is the dialog's main text.
                            If Not messages.ToString().Contains(current.InnerException.Message) Then
                                If messages.Length > 0 Then messages.Append(vbCrLf)
                                messages.Append(current.InnerException.Message)
                            End If
                            If traces.Length > 0 Then traces.Insert(0, vbCrLf)
                            traces.Insert(0, current.InnerException.StackTrace)
                            current = current.InnerException
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
                ' Cause stays empty when the exception has no inner exception.
                If messages.Length > 0 Then cause = "Ursache:" & vbCrLf & messages.ToString()
                If traces.Length > 0 Then
                    lines = Split(traces.ToString(), vbCrLf)
                    traces.Clear()
                    ' Walking the lines backwards lists the outermost caller first and ends at the
                    ' innermost throw site.
                    For i As Integer = lines.GetUpperBound(0) To lines.GetLowerBound(0) Step -1
                        ' "   bei A.B(x)" becomes "A.B"; lines without "(" (separators, empty lines) are skipped.
                        If lines(i).IndexOf("(") < 1 Then Continue For
                        line = lines(i).Substring(1, lines(i).IndexOf("(") - 1).Trim()
                        If line.StartsWith("bei ") Then line = line.Substring(4).Trim()
                        ' Consecutive equal names collapse, so a recursion giving A.B, A.B, A.B
                        ' yields one line. The variable previous is updated even for skipped
                        ' repeats.
                        If previous <> line Then
                            If traces.Length > 0 Then traces.Append(vbCrLf)
                            traces.Append(line)
                        End If
                        previous = line
                    Next
                End If
                If traces.Length > 0 Then callList = "Aufrufliste: " & vbCrLf & traces.ToString()
                ' Clears the wait cursor on the main form so the dialog can be used normally.
                If My.Forms.frmMain IsNot Nothing Then
                    My.Forms.frmMain.UseWaitCursor = False
                    My.Forms.frmMain.Cursor = Cursors.Default
                End If
                ' The cause and the call list are passed to the shared dialog helper together with
                ' Yes and No buttons.
                answer = clsGlobalFunctions.ShowTaskDialog(My.Forms.frmMain, "MultiBaseCS", exc.Message & vbCrLf & vbCrLf & "Möchten Sie die Programmausführung fortsetzen?", TaskDialogIcon.Warning, cause, TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, callList, 270, "Falls Sie den Fehler nicht selber eingrenzen können, geben Sie bitte diese Informationen an den Anwender-Support weiter.", TaskDialogIcon.Information)
                ' Any answer other than Yes ends the program.
                If Not answer = DialogResult.Yes Then
                    Return True
                End If
                Return False
            Catch ex As Exception
                Throw
            End Try
        End Function
    End Class
End Namespace
