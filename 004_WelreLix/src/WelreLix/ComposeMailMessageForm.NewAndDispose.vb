Imports MiroRex.Mail
Imports System.IO 'we need this namespace for the file class

Namespace WelreLix
Partial Public Class ComposeMailMessageForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Fields get their defaults before InitializeComponent, so any handler raised while the
    ''' designer code sets control properties already sees these values.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        intFirstLoad = 0
        ' One SMTP client is made for each form instance.
        mySMTPs = New MiroRex.Mail.SmtpClient(My.Settings.SmtpServer, My.Settings.SmtpPort)
        ' Bold, italic, underline, read-once, time and font size fields come in A, B and C sets,
        ' one per message section; another section would need a full set of its own.
        intItalicA = 0
        intBoldA = 0
        intUnderlineA = 0
        intItalicB = 0
        intBoldB = 0
        intUnderlineB = 0
        intItalicC = 0
        intBoldC = 0
        intUnderlineC = 0
        int128 = 0
        str128Key = Nothing
        intReadOnceA = 0
        intReadOnceB = 0
        intReadOnceC = 0
        strCompanyID = Nothing
        strMsgID = Nothing
        strAttFiles = Nothing
        intViewOnce = 0
        intCurrentTimeA = 0
        intCurrentTimeB = 0
        intCurrentTimeC = 0
        intReply = 0
        strPlayFile = ""
        ' This list and alKeepID below are created here, so neither is Nothing when the form
        ' opens.
        alStoreFiles = New System.Collections.ArrayList()
        ' The host name is read once here, so a later rename is not seen, and a failing lookup
        ' makes the constructor throw.
        myComputer = System.Net.Dns.GetHostName().ToString()
        intPostDestruct = 0
        intADWarning = 0
        intNoForward = 0
        ' Every section starts at font size 8.
        intFontSizeA = 8
        intFontSizeB = 8
        intFontSizeC = 8
        alKeepID = New System.Collections.ArrayList()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; during finalization they
        ' may already be gone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form releases its own resources after the components, whatever the value of
        ' disposing.
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
End Namespace
