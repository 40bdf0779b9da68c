Namespace WelreLix

    Public Class SoundBytesMessageForm

        ''' <summary>
        ''' frmPassed is hidden on Load and shown again on Closing, but only when boolPassed is
        ''' True.
        ''' </summary>
        Public frmPassed As System.Windows.Forms.Form, boolPassed As Boolean

        '' ********************************************************************************
        '' Constructor.
        '' ********************************************************************************
        Public Sub New()
            ' boolPassed ends False here, so a form built this way never hides or shows another
            ' window.
            MyBase.New()

            boolPassed = True

            '' This call is required by the Windows Form Designer.
            InitializeComponent()

            '' Add any initialization after the InitializeComponent() call

            boolPassed = False
        End Sub

        Public Sub New(ByVal frmTemp As Form)
            MyBase.New()

            ' frmTemp must not be Nothing, since Load calls Hide on it.
            boolPassed = True

            '' This call is required by the Windows Form Designer.
            InitializeComponent()

            '' Add any initialization after the InitializeComponent() call

            frmPassed = frmTemp
        End Sub

        Private Sub SoundBytesMessageForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If boolPassed Then
                frmPassed.Hide()
            Else
                '' Do nothing.
            End If
        End Sub

        Private Sub SoundBytesMessageForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
            If boolPassed Then
                frmPassed.Show()
            Else
                '' Do nothing.
            End If
        End Sub

    End Class

End Namespace
