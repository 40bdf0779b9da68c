' Turns the current error held in Err into a numeric result code for the caller, shows a message
' in many cases, and reports unexpected errors by e-mail through a web service. stdErrorHandler
' and webServiceError read Err directly instead of taking an exception, so they must be called
' while Err still holds the error being handled. Both pass the form name, method name and error
' text on to EMailError. EMailError fills the shared myEMail field, shows a wait form and sends
' the message synchronously. Callback completes an asynchronous send that was started with the
' service instance as its state.
Imports System.Data.SqlClient
Imports WelreLix.BriravelEmail
Namespace WelreLix
Public Class SoundBytesErrorClass

    ''' <summary>
    ''' Holds one outgoing message; EMailError overwrites all three fields on every call.
    ''' </summary>
    Public Structure EMail
        Public ToAddress As String
        Public Subject As String
        Public Message As String
    End Structure

    Public myEMail As EMail

    ''' <summary>
    ''' Returns 0, 1, 2, 3 or 4. Each branch that calls EMailError returns 3, though -2147217383
    ''' also returns 3 without sending mail. 2 comes only from a delete blocked by a column
    ''' reference, and 4 only from a missing file.
    ''' </summary>
    Public Function stdErrorHandler(ByVal strFormName As String, ByVal strMethodName As String, ByVal strErrorInfo As String) As Integer
        Select Case Err.Number

            ' Err.Number 5 covers many exception types, so this branch tells them apart by how the
            ' message text starts, and the first matching prefix wins.
            Case 5
                ' A primary key violation returns 0 and shows nothing.
                If Err.Description.StartsWith("Violation of PRIMARY KEY") Then
                    Return 0

                ElseIf Err.Description.StartsWith("Index was out of range") Then
                    Return 1

                ElseIf Err.Description.StartsWith("Specified argument was out of the range") Then
                    Return 1

                ElseIf Err.Description.StartsWith("Index and length must") Then
                    Return 1

                ElseIf Err.Description.StartsWith("String or binary data would be truncated") Then
                    MessageBox.Show("The following error occured in your program:  " & strErrorInfo & vbCrLf & "Please Contact Briravel Systems Immediately.  Location:  " & strFormName & " " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 0

                ElseIf Err.Description.StartsWith("The connection is already Open") Then
                    Return 1

                ElseIf Err.Description.StartsWith("Line 1: Incorrect syntax") Then
                    MessageBox.Show("The following error occured in your program:  " & strErrorInfo & vbCrLf & "Please Contact Briravel Systems Immediately.  Location:  " & strFormName & " " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 0

                ElseIf Err.Description.StartsWith("Invalid attempt to read") Then
                    Return 1


                ElseIf Err.Description.StartsWith("General network error") Then
                    MessageBox.Show("The following error occured in your program:  " & strErrorInfo & vbCrLf & "Please Contact Briravel Systems Immediately.  Location:  " & strFormName & " " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    EMailError(strFormName, strMethodName, strErrorInfo)
                    Return 3


                ElseIf Err.Description.StartsWith("Specified SQL server not") Then
                    MessageBox.Show("The following error occured in your program:  " & strErrorInfo & vbCrLf & "Please Contact Briravel Systems Immediately.  Location:  " & strFormName & " " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    EMailError(strFormName, strMethodName, strErrorInfo)
                    Return 3


                ElseIf Err.Description.StartsWith("Syntax error converting the varchar") Then
                    MessageBox.Show("Invalid Control Number Entered!!!", "SoundBytes Enterprise Trucking Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 0

                ElseIf Err.Description.StartsWith("Syntax error") Then
                    MessageBox.Show("The following error occured in your program:  " & strErrorInfo & vbCrLf & "Please Contact Briravel Systems Immediately.  Location:  " & strFormName & " " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 0

                ElseIf Err.Description.StartsWith("The underlying connection was closed") Then
                    MessageBox.Show("No Internet Connection Available.  Unable to Retrieve Data.", "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 1


                ElseIf Err.Description.StartsWith("DELETE statement conflicted with COLUMN REFERENCE") Then
                    MessageBox.Show("Cannot Delete Company while Shipment Data exists.  You must first Delete or Change all Shipments that reference this Company.", "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return 2

                ElseIf Err.Description.StartsWith("The system cannot find the file specified") Then
                    Return 4

                Else
                    MessageBox.Show("The following Error Occured while attempting to access the Database:" & vbCrLf & vbCrLf & strErrorInfo & vbCrLf & vbCrLf & "This Error occured in Form: " & strFormName & "  Method:  " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    EMailError(strFormName, strMethodName, strErrorInfo)
                    Return 3
                End If

            Case 9
                ' For error 9, only an index outside the bounds is silent; other messages are
                ' shown and return 0.
                If Err.Description.StartsWith("Index was outside") Then
                    Return 1
                Else
                    MessageBox.Show("The following error occured in your program:  " & strErrorInfo & vbCrLf & "Please Contact Briravel Systems Immediately.  Location:  " & strFormName & " " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 0
                End If

            ' Errors 20 and 91 return 1 and show nothing.
            Case 20
                Return 1
            Case 91
                Return 1


            ' 429 is the error raised when a COM component cannot be created, so the user is told
            ' an external program must be installed.
            Case 429
                MessageBox.Show("Microsoft Mappoint 2004 must be installed to utilize this feature.  Unable to Continue.", "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return 1

            Case -2147220457
                MessageBox.Show("No Quicbooks File Open.  You must Start Quickbooks, and open your Company Data File.  Then Click Bill Selected Again.", "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return 1

            Case -2147217383
                Return 3

            ' Every number not listed above shows the details, mails them and returns 3.
            Case Else
                MessageBox.Show("The following Error Occured in SoundBytes Enterprise Trucking Software" & vbCrLf & vbCrLf & strErrorInfo & vbCrLf & vbCrLf & "This Error occured in Form: " & strFormName & "  Method:  " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                EMailError(strFormName, strMethodName, strErrorInfo)
                Return 3
        End Select
    End Function

    ''' <summary>
    ''' Follows the same Err-reading rule as stdErrorHandler with fewer cases: any error 5 shows a
    ''' not-responding message and returns 1, error 9 returns 1 silently, and anything else is
    ''' shown, mailed and returns 3.
    ''' </summary>
    Public Function webServiceError(ByVal strFormName As String, ByVal strMethodName As String, ByVal strErrorInfo As String) As Integer
        Select Case Err.Number

            Case 5
                If Err.Description.StartsWith("The underlying connection was closed") Then
                    MessageBox.Show("The Web Service is not Responding.  Unable to Retrieve Data.", "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 1

                Else
                    MessageBox.Show("The Web Service is not responding.  Unable to retrieve Data.", "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return 1

                End If

            Case 9
                Return 1


            Case Else
                MessageBox.Show("The following Error Occured in trying to access the Web Service:  " & vbCrLf & vbCrLf & strErrorInfo & vbCrLf & vbCrLf & "This Error occured in Form: " & strFormName & "  Method:  " & strMethodName, "SoundBytes Enterprise Error Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                EMailError(strFormName, strMethodName, strErrorInfo)
                Return 3
        End Select
    End Function

    Public Function EMailError(ByVal strFormName As String, ByVal strMethodName As String, ByVal strErrorInfo As String) As Integer
        ' The message carries the same form, method and error text that the caller put in its
        ' dialog.
        myEMail.ToAddress = "support@mail.example"
        myEMail.Subject = "SoundBytes Enterprise Unanticipated Error Notification"
        myEMail.Message = "Sam, the following Error occured while SoundBytes Enterprise was running: " & vbCrLf & vbCrLf & strErrorInfo & vbCrLf & vbCrLf & "This error occured in:  " & strFormName & " Module:  " & strMethodName

        ' The wait form is shown modeless before the send and closed after the Try, whether Send
        ' returned or threw, so it stays up only for the length of the call.
        Dim objMessage As New SoundBytesMessageForm
        objMessage.Text = "Generating E-Mail to Briravel Systems.  Please wait..."
        objMessage.lblMessage.Text = "Generating E-Mail to Briravel Systems.  Please wait..."
        objMessage.StartPosition = FormStartPosition.CenterScreen
        objMessage.Show()


        Dim emailService As New BriravelEmail.BriravelEmail
        Dim bSuccess As Boolean

        Try
            ' Send blocks until the service answers, so the user interface waits here.
            bSuccess = emailService.Send(myEMail.ToAddress, myEMail.Subject, myEMail.Message)
        Catch
            ' Not sent (the error being reported may be the network's): the caller goes on as after a send.
            bSuccess = False
        End Try

        objMessage.Close()

    End Function

    ''' <summary>
    ''' Serves as the completion callback of an asynchronous send; ar.AsyncState must be the service
    ''' instance that started the call, or the DirectCast fails before EndSend runs.
    ''' </summary>
    Public Shared Sub Callback(ByVal ar As IAsyncResult)
        Dim emailService As BriravelEmail.BriravelEmail = DirectCast(ar.AsyncState, BriravelEmail.BriravelEmail)
        Dim bSuccess As Boolean = emailService.EndSend(ar)
    End Sub
End Class
End Namespace
