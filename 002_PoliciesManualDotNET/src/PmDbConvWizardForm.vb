''' <summary>
''' Moves through the tab pages by index with the tab strip hidden, so only the Previous and Next
''' buttons change pages. SelectionChanged sets the header text and button states for each index,
''' and rebuilds the summary from the chosen path in TextBox1 and the source path on MainForm.
''' Entering index 3 starts Timer1, whose tick runs the conversion and shows the result. MainForm
''' must be set before the form is shown, because the summary, the browse check and the message
''' boxes read from it.
''' </summary>
Public Class PmDbConvWizardForm

    Private _mainForm As MainForm
    ''' <summary>
    ''' Set only from the return value of Convert, so it stays False if the conversion never runs or
    ''' throws.
    ''' </summary>
    Private _isConvSuccessful As Boolean
    Private _pmDbConv As PmDbConversion

    Public Property MainForm() As MainForm
        Get
            Return _mainForm
        End Get
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Public ReadOnly Property IsConvSuccessful() As Boolean
        Get
            Return _isConvSuccessful
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TabControl1.SelectedIndex = 0
        ' With the tabs hidden, page changes can only come from the navigation buttons.
        TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways

    End Sub

    Private Sub frmDBConvWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Text = "BRADANOR Database Conversion Wizard"

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Turning the timer off first makes the tick run once; the timer delays the conversion
        ' until the page change to index 3 has finished handling.
        Timer1.Enabled = False

        Try

            ' Keeps the form from being closed while Convert runs; the Finally re-enables it even
            ' if Convert throws.
            cancelButton.Enabled = False

            _pmDbConv = New PmDbConversion
            _pmDbConv.PmDbConvWzrdForm = Me
            _isConvSuccessful = _pmDbConv.Convert

            WelcomeLabel.Text = "Conversion Completed"

            If _isConvSuccessful Then

                Label5.Text = "Converted successfully."

            Else

                Label5.Text = "Failed to convert."

            End If

        Finally

            cancelButton.Enabled = True

        End Try

    End Sub

    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged

        ' Index 4 has no case and is never reached, because Next stops advancing at index 3.
        Select Case TabControl1.SelectedIndex

            Case 0

                WelcomeLabel.Text = "Welcome to BRADANOR Database Coversion Wizard"
                previousButton.Enabled = False
                nextButton.Enabled = True
                nextButton.Text = "&Next >"

            Case 1

                WelcomeLabel.Text = "Choose Where To Create a New Database File"
                previousButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "&Next >"

            Case 2

                WelcomeLabel.Text = "Ready to Convert"
                previousButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "Convert"
                ' Rebuilt each time page 2 is entered, so a location changed after going back is
                ' shown.
                summaryTextBox.Text = "Database file (.WFP) to be converted:" & vbCrLf & vbCrLf
                summaryTextBox.Text = summaryTextBox.Text & _mainForm.NewOpenForm.pmFilePath & vbCrLf & vbCrLf & vbCrLf & vbCrLf
                summaryTextBox.Text = summaryTextBox.Text & "New Database file (.WFP) to be created:" & vbCrLf & vbCrLf
                summaryTextBox.Text = summaryTextBox.Text & TextBox1.Text

            Case 3

                WelcomeLabel.Text = "Conversion Proceeds"
                ' From page 3 there is no way back; only the relabelled Close button remains.
                previousButton.Visible = False
                nextButton.Visible = False
                cancelButton.Text = "Close"
                Timer1.Enabled = True

        End Select

    End Sub

    Private Sub previousButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previousButton.Click

        If TabControl1.SelectedIndex > 0 Then

            TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1

        End If

    End Sub

    Private Sub nextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextButton.Click


        ' Moving from index 2 to 3 starts the conversion through SelectionChanged.
        If TabControl1.SelectedIndex < 3 Then

            ' A blank or whitespace-only path blocks leaving page 1, because Trim reduces it to
            ' empty.
            If TabControl1.SelectedIndex = 1 AndAlso String.IsNullOrEmpty(TextBox1.Text.Trim) Then

                MessageBox.Show("Please select the location first.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub

            End If

            TabControl1.SelectedIndex = TabControl1.SelectedIndex + 1

        End If


    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click

        Me.Close()

    End Sub

    Private Sub browseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseButton.Click

        ' Cleared so an earlier choice is not offered again.
        SaveFileDialog1.FileName = String.Empty
        SaveFileDialog1.Filter = "WFP files (*.WFP)|*.WFP"

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The comparison ignores case, so the source path "C:\Data\PM.WFP" and a chosen
            ' "c:\data\pm.wfp" are rejected, and TextBox1 keeps its earlier value.
            If String.Compare(_mainForm.NewOpenForm.pmFilePath, SaveFileDialog1.FileName, True) = 0 Then

                MessageBox.Show("The database file (.WFP) you are trying to convert cannot be overwritten by this conversion module.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub

            End If

            TextBox1.Text = SaveFileDialog1.FileName

        End If

    End Sub

End Class
