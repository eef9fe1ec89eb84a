Imports System.IO

Partial Public Class EditCoverHeaderPolicyForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Not read by any of the handlers shown here.
    ''' </summary>
    Private _preparedByGoesIn As Boolean = False

    ''' <summary>
    ''' Header alignment buttons act as one exclusive group: each handler writes its alignment into
    ''' the header font set row and then sets all four check states itself, so exactly one stays
    ''' checked. The handler only acts when its button is unchecked, so clicking the active
    ''' alignment again changes nothing.
    ''' </summary>
    Private Sub headerRightToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles headerRightToolStripButton.Click
        Try
            If headerRightToolStripButton.CheckState = CheckState.Unchecked Then
                ' The combo box Tag holds a Collection keyed by the selected index as a string,
                ' e.g. index 2 looks up key "2". The value found is passed as the third argument
                ' to pick the font set row. The lookup uses a string key, not a position.
                Dim AlignList As Collection = paraHeaderComboBox.Tag
                Dim dr As DataRow = _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Header", AlignList.Item(paraHeaderComboBox.SelectedIndex.ToString()))
                ' Changes the in-memory DataRow only; nothing is written to a database in this
                ' handler.
                dr.Item("Align") = "Right"
                headerLeftToolStripButton.CheckState = CheckState.Unchecked
                headerCenterToolStripButton.CheckState = CheckState.Unchecked
                headerRightToolStripButton.CheckState = CheckState.Checked
                headerJustifyToolStripButton.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            ' Any failure in the lookups, such as no page style selected or a missing Tag key,
            ' leaves the check states unchanged and is shown as a message.
            MessageBox.Show(ex.Message, "Error in headerRightToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the Right handler, but it stores "Justify".
    ''' </summary>
    Private Sub headerJustifyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles headerJustifyToolStripButton.Click
        Try
            If headerJustifyToolStripButton.CheckState = CheckState.Unchecked Then
                Dim AlignList As Collection = paraHeaderComboBox.Tag
                Dim dr As DataRow = _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Header", AlignList.Item(paraHeaderComboBox.SelectedIndex.ToString()))
                dr.Item("Align") = "Justify"
                headerLeftToolStripButton.CheckState = CheckState.Unchecked
                headerCenterToolStripButton.CheckState = CheckState.Unchecked
                headerRightToolStripButton.CheckState = CheckState.Unchecked
                headerJustifyToolStripButton.CheckState = CheckState.Checked
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in headerJustifyToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Policy title alignment follows the same exclusive four-button pattern as the header buttons.
    ''' It reads titleFldsPolicyComboBox.Tag and selects rows under "Policy" instead of "Header".
    ''' </summary>
    Private Sub policyLeftToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles policyLeftToolStripButton.Click
        Try
            If policyLeftToolStripButton.CheckState = CheckState.Unchecked Then
                Dim AlignList As Collection = titleFldsPolicyComboBox.Tag
                Dim dr As DataRow = _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy", AlignList.Item(titleFldsPolicyComboBox.SelectedIndex.ToString()))
                dr.Item("Align") = "Left"
                ' The states are set in code rather than left to the button, so the group stays
                ' consistent even if a button is toggled while already checked.
                policyLeftToolStripButton.CheckState = CheckState.Checked
                policyCenterToolStripButton.CheckState = CheckState.Unchecked
                policyRightToolStripButton.CheckState = CheckState.Unchecked
                policyJustifyToolStripButton.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in policyLeftToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same as policyLeft, storing "Center".
    ''' </summary>
    Private Sub policyCenterToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles policyCenterToolStripButton.Click
        Try
            If policyCenterToolStripButton.CheckState = CheckState.Unchecked Then
                Dim AlignList As Collection = titleFldsPolicyComboBox.Tag
                Dim dr As DataRow = _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy", AlignList.Item(titleFldsPolicyComboBox.SelectedIndex.ToString()))
                dr.Item("Align") = "Center"
                policyLeftToolStripButton.CheckState = CheckState.Unchecked
                policyCenterToolStripButton.CheckState = CheckState.Checked
                policyRightToolStripButton.CheckState = CheckState.Unchecked
                policyJustifyToolStripButton.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in policyCenterToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same as policyLeft, storing "Right".
    ''' </summary>
    Private Sub policyRightToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles policyRightToolStripButton.Click
        Try
            If policyRightToolStripButton.CheckState = CheckState.Unchecked Then
                Dim AlignList As Collection = titleFldsPolicyComboBox.Tag
                Dim dr As DataRow = _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy", AlignList.Item(titleFldsPolicyComboBox.SelectedIndex.ToString()))
                dr.Item("Align") = "Right"
                policyLeftToolStripButton.CheckState = CheckState.Unchecked
                policyCenterToolStripButton.CheckState = CheckState.Unchecked
                policyRightToolStripButton.CheckState = CheckState.Checked
                policyJustifyToolStripButton.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in policyRightToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same as policyLeft, storing "Justify".
    ''' </summary>
    Private Sub policyJustifyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles policyJustifyToolStripButton.Click
        Try
            If policyJustifyToolStripButton.CheckState = CheckState.Unchecked Then
                Dim AlignList As Collection = titleFldsPolicyComboBox.Tag
                Dim dr As DataRow = _fontset.GetFontSetDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy", AlignList.Item(titleFldsPolicyComboBox.SelectedIndex.ToString()))
                dr.Item("Align") = "Justify"
                policyLeftToolStripButton.CheckState = CheckState.Unchecked
                policyCenterToolStripButton.CheckState = CheckState.Unchecked
                policyRightToolStripButton.CheckState = CheckState.Unchecked
                policyJustifyToolStripButton.CheckState = CheckState.Checked
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in policyJustifyToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the cover logo button and the cover logo row in step with the checkbox. If a row
    ''' exists, only its Show flag follows the box. If no row exists, one is created only when the
    ''' box is ticked, so unticking with no row changes nothing but the button state.
    ''' </summary>
    Private Sub coverIncludeLogoCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coverIncludeLogoCheckBox.CheckedChanged
        ' The file picker button is usable only while the logo is included.
        logoCoverButton.Enabled = coverIncludeLogoCheckBox.Checked
        ' No Try block here, so a missing page style selection raises straight out of the event.
        Dim dr As DataRow = _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Cover")
        If Not dr Is Nothing Then
            dr.Item("Show") = coverIncludeLogoCheckBox.Checked
        Else
            If coverIncludeLogoCheckBox.Checked Then
                Dim drN As DataRow = _dtLogo.NewRow
                drN.Item("Show") = True
                ' The new row is linked to the cover page of the selected style through its page
                ' id; its FileName is filled in later by logoCoverButton_Click.
                drN.Item("PagesID") = _pages.GetPageId2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Cover")
                _dtLogo.Rows.Add(drN)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Header counterpart of coverIncludeLogoCheckBox_CheckedChanged, using the "Header" page.
    ''' </summary>
    Private Sub headerIncludeLogoCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles headerIncludeLogoCheckBox.CheckedChanged
        logoHeaderButton.Enabled = headerIncludeLogoCheckBox.Checked
        Dim dr As DataRow = _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Header")
        If Not dr Is Nothing Then
            dr.Item("Show") = headerIncludeLogoCheckBox.Checked
        Else
            If headerIncludeLogoCheckBox.Checked Then
                Dim drN As DataRow = _dtLogo.NewRow
                drN.Item("Show") = True
                drN.Item("PagesID") = _pages.GetPageId2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Header")
                _dtLogo.Rows.Add(drN)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen file with Logo.CopyLogoFileToSubDirectory and, only if that reports
    ''' success, records the bare file name (no folder) on the cover logo row. The file is used as
    ''' picked, with no resizing.
    ''' </summary>
    Private Sub logoCoverButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles logoCoverButton.Click
        Try
            ' Clears any earlier selection so the dialog does not open preset to the last chosen
            ' file.
            OpenFileDialog1.FileName = String.Empty
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                If Logo.CopyLogoFileToSubDirectory(OpenFileDialog1.FileName) Then
                    ' If no logo row exists yet for the cover, dr is Nothing; the exception from
                    ' the next line is caught below and shown as a message.
                    Dim dr As DataRow = _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Cover")
                    dr.Item("FileName") = Path.GetFileName(OpenFileDialog1.FileName)
                    coverLogoFileNameTextBox.Text = Path.GetFileName(OpenFileDialog1.FileName)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in logoCoverButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Header counterpart of logoCoverButton_Click.
    ''' </summary>
    Private Sub logoHeaderButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles logoHeaderButton.Click
        Try
            OpenFileDialog1.FileName = String.Empty
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                If Logo.CopyLogoFileToSubDirectory(OpenFileDialog1.FileName) Then
                    Dim dr As DataRow = _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Header")
                    dr.Item("FileName") = Path.GetFileName(OpenFileDialog1.FileName)
                    headerLogoFileNameTextBox.Text = Path.GetFileName(OpenFileDialog1.FileName)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in logoHeaderButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen colour as a 32-bit ARGB integer in the page row's BackgroundColor column.
    ''' The preview box is set from that same integer, so the preview matches the stored value.
    ''' </summary>
    Private Sub backColorCoverButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles backColorCoverButton.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Dim drP As DataRow = _pages.GetPagesDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Cover")
            drP.Item("BackgroundColor") = ColorDialog1.Color.ToArgb
            coverBackgroundPictureBox.BackColor = Color.FromArgb(ColorDialog1.Color.ToArgb)
        End If
    End Sub

    ''' <summary>
    ''' Header counterpart of backColorCoverButton_Click.
    ''' </summary>
    Private Sub backColorHeaderButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles backColorHeaderButton.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Dim drP As DataRow = _pages.GetPagesDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Header")
            drP.Item("BackgroundColor") = ColorDialog1.Color.ToArgb
            headerBackgroundPictureBox.BackColor = Color.FromArgb(ColorDialog1.Color.ToArgb)
        End If
    End Sub

    ''' <summary>
    ''' The constructor only builds the controls; _fontset, _pageStyle, _pages, _logo and _dtLogo
    ''' are not assigned here, yet every handler dereferences them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Unlike the cover and header logos, the policy logo is copied, then reloaded from the Logo
    ''' folder, shrunk to fit 200 by 120 pixels keeping its aspect ratio, and saved back over the
    ''' copy under the same name.
    ''' </summary>
    Private Sub logoPolicyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles logoPolicyButton.Click
        Try
            OpenFileDialog1.FileName = String.Empty
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                ' Path where the copied logo is expected to be found after
                ' CopyLogoFileToSubDirectory succeeds; the existence check below confirms it.
                Dim appPath As String = System.IO.Path.Combine(Application.StartupPath, "Logo")
                Dim fileName As String = Path.Combine(appPath, Path.GetFileName(OpenFileDialog1.FileName))
                If Logo.CopyLogoFileToSubDirectory(OpenFileDialog1.FileName) Then
                    Dim image As System.Drawing.Bitmap = Nothing
                    Try
                        If IO.File.Exists(fileName) = False Then
                            MessageBox.Show("Fail to copy logo", "Error in logoPolicyButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                            ' Returning here skips recording the file name, so the logo row keeps
                            ' its previous FileName.
                            Return
                        End If
                        image = New System.Drawing.Bitmap(fileName)
                        Dim resizedImage As System.Drawing.Bitmap = Nothing
                        Const standardHight As Integer = 120
                        Const standardWidth As Integer = 200
                        ' An image already within both limits is kept at its size; Clone gives a
                        ' separate Bitmap so the original can be disposed below.
                        If (image.Width <= standardWidth) AndAlso (image.Height <= standardHight) Then
                            resizedImage = DirectCast(image.Clone(), System.Drawing.Bitmap)
                        Else
                            ' percentage is the fraction to remove from both sides. Scaling both
                            ' dimensions by the same factor keeps the aspect ratio.
                            Dim percentage As Double = 0
                            If (image.Height > standardHight) AndAlso (image.Width > standardWidth) Then
                                ' When both dimensions are too large, the larger reduction is used
                                ' so both end up within limits. Example 400x180: height fraction
                                ' (180-120)/180 = 0.333, width fraction (400-200)/400 = 0.5, so
                                ' 0.5 is used, giving 200x90.
                                If ((image.Height - standardHight) / image.Height) > ((image.Width - standardWidth) / image.Width) Then
                                    percentage = (image.Height - standardHight) / image.Height
                                Else
                                    percentage = (image.Width - standardWidth) / image.Width
                                End If
                            ElseIf (image.Height > standardHight) Then
                                ' Only the height is too large, e.g. 150x300: percentage =
                                ' (300-120)/300 = 0.6, giving 60x120.
                                percentage = (image.Height - standardHight) / image.Height
                            Else
                                ' Only the width is too large, e.g. 500x100: percentage =
                                ' (500-200)/500 = 0.6, giving 200x40.
                                percentage = (image.Width - standardWidth) / image.Width
                            End If

                            ' Convert.ToInt16 rounds to the nearest integer (halves go to even).
                            ' The results are at most 200 and 120, so they fit in Int16.
                            Dim width As Integer = Math.Max(1, Convert.ToInt16(image.Width - (image.Width * percentage)))
                            Dim height As Integer = Math.Max(1, Convert.ToInt16(image.Height - (image.Height * percentage)))

                            resizedImage = New System.Drawing.Bitmap(width, height)

                            ' Draws the whole source rectangle into the smaller target rectangle
                            ' with bicubic interpolation, producing the scaled copy.
                            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(resizedImage)
                            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                            g.DrawImage(image, New System.Drawing.Rectangle(0, 0, width, height), _
                                        New System.Drawing.Rectangle(0, 0, image.Width, image.Height), _
                                        System.Drawing.GraphicsUnit.Pixel)

                            g.Dispose()
                        End If

                        ' A Bitmap built from a file keeps that file locked, so it must be
                        ' disposed before the file can be deleted and rewritten below.
                        image.Dispose()
                        image = Nothing

                        Threading.Thread.Sleep(50)
                        ' The resized image replaces the copied file under the same name, so the
                        ' Logo folder keeps only the scaled version.
                        If IO.File.Exists(fileName) = True Then
                            IO.File.Delete(fileName)
                        End If
                        resizedImage.Save(fileName)
                        resizedImage.Dispose()
                        resizedImage = Nothing
                    Catch ex As Exception
                        ' A resize failure is reported but does not stop the file name being
                        ' recorded below. The copied file stays in whatever state the failure left
                        ' it.
                        If image IsNot Nothing Then
                            image.Dispose()
                            image = Nothing
                        End If
                        MessageBox.Show("Runtime error while resizing the logo" + vbCrLf + vbCrLf + ex.Message, "Error in logoPolicyButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                    End Try

                    ' As with the other logo buttons, a missing policy logo row makes dr Nothing,
                    ' and the outer Catch reports it.
                    Dim dr As DataRow = _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy")
                    dr.Item("FileName") = Path.GetFileName(OpenFileDialog1.FileName)
                    ' The text box shows the name as stored in the row, which is the same bare
                    ' name the resized file was saved under.
                    PolicyLogoFileNameTextBox.Text = dr.Item("FileName")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in logoPolicyButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Policy counterpart of coverIncludeLogoCheckBox_CheckedChanged. It creates a row linked to
    ''' the "Policy" page only when the box is ticked and no row exists.
    ''' </summary>
    Private Sub PolicyIncludeLogoCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolicyIncludeLogoCheckBox.CheckedChanged
        logoPolicyButton.Enabled = PolicyIncludeLogoCheckBox.Checked
        Dim dr As DataRow = _logo.GetLogoDataRow2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy")
        If Not dr Is Nothing Then
            dr.Item("Show") = PolicyIncludeLogoCheckBox.Checked
        Else
            If PolicyIncludeLogoCheckBox.Checked Then
                Dim drN As DataRow = _dtLogo.NewRow
                drN.Item("Show") = True
                drN.Item("PagesID") = _pages.GetPageId2(_pageStyle.GetPageStyleIdFromPageStyleName2(pageStyleComboBox.SelectedItem.ToString), "Policy")
                _dtLogo.Rows.Add(drN)
            End If
        End If
    End Sub
End Class
