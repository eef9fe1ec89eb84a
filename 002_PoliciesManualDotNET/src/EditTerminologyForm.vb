''' <summary>
''' Lists every row of the Terminology table as its fixed DefaultTerm beside a TextBox holding the
''' user's Singular wording. Each TextBox is tagged "TextBox" followed by its TerminologyID, and
''' each label "Label" followed by the same id, because on OK the caller reads every control in
''' termsPanel by its tag and stores the TextBox texts through Terminology.UpdateTerm. This form
''' writes nothing itself. MainForm must be set before Load.
''' </summary>
Public Class EditTerminologyForm
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub EditTerminologyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Label1.Text = _mainForm.ProgMsg.GetMessage("String1")
            Me.AcceptButton = okButton

            termsPanel.Controls.Clear()
            ' TerminologyDataTable holds the table as last loaded, ordered by TerminologyID, and
            ' UpdateTerm reloads it after every change.
            Dim dt As DataTable = Terminology.TerminologyDataTable
            Dim top As Integer = 10
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim row As DataRow = dt.Rows(i)
                Dim id As String = row("TerminologyID").ToString

                Dim termLabel As New Label
                termLabel.AutoSize = False
                termLabel.Location = New Point(10, top + 3)
                termLabel.Size = New Size(140, 16)
                termLabel.Text = row("DefaultTerm").ToString & ":"
                termLabel.Tag = "Label" & id
                termsPanel.Controls.Add(termLabel)

                Dim termTextBox As New TextBox
                termTextBox.Location = New Point(155, top)
                termTextBox.Size = New Size(180, 20)
                termTextBox.MaxLength = 200
                termTextBox.Text = row("Singular").ToString
                termTextBox.Tag = "TextBox" & id
                termTextBox.TabIndex = i
                termsPanel.Controls.Add(termTextBox)

                top += 26
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditTerminologyForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
