Public Class ProgressBarForm
    ''' <summary>
    ''' Raised by the timer tick, once per Load, because the tick disables the timer before raising
    ''' it.
    ''' </summary>
    Event RunCompilation()

    Private _mainForm As MainForm

#Region "Public Properties"
    Public WriteOnly Property MainForm As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The tick arrives through the message loop after Load returns, so Load has finished before
    ''' any handler starts compiling.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        RaiseEvent RunCompilation()
    End Sub

    Private Sub ProgressBarForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = String.Empty
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets the caption after InitializeComponent, replacing the designer's text.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Text = "Compiling " + Terminology.Handbook + "..."
    End Sub
End Class
