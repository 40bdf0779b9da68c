Option Strict On

Imports System.Threading
Imports System.Windows.Forms

Namespace WelreLix
' This sample is based on the Application_ThreadException sample from ' Application.ThreadException event help topic.

Class ThreadExceptionHandler

    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        ' As in that sample: the dialog below shows the exception, and Abort exits the program.
        If ShowThreadExceptionDialog(e.Exception) = DialogResult.Abort Then Application.Exit()
    End Sub


    ''' <summary>
    ''' Joins the message, exception type and stack trace with blank CRLF lines between sections; ex
    ''' must not be Nothing.
    ''' </summary>
    Private Function ShowThreadExceptionDialog(ByVal ex As Exception) As DialogResult
        Dim errorMsg As String = "Unhandled Exception:" & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & _
            ex.Message & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & _
            ex.GetType().ToString() & ChrW(13) & ChrW(10) & _
            ChrW(13) & ChrW(10) & "Stack Trace:" & ChrW(13) & ChrW(10) & _
            ex.StackTrace

        ' Blocks until a button is chosen and returns Abort, Retry or Ignore.
        Return MessageBox.Show(errorMsg, "Application Error", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
    End Function 'ShowThreadExceptionDialog

End Class 'ThreadExceptionHandler
End Namespace
