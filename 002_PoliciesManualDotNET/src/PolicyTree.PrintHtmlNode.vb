Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class PolicyTree


	'Used to obtain the policy's data


	''' <summary>
	''' Writes one tree node (Handbook, Group or Policy) into Tern1. The heading depth comes from
	''' level, where -1 is the root. A selPageStyleId above 1000 also means HTML printing.
	''' </summary>
	Private Sub PrintTreeNode2A(ByVal treeNodeDtRow As DataRow, ByVal level As Integer, ByVal selPageStyleId As Integer)

		Dim treeNodeBeginCol, treeNodeBeginLine As Integer
		Dim treeNodeDtLastRow As DataRow
		' Starts False. It is set True when Description, Purpose or Scope is blank, and that drops
		' all three sections.
		Dim treeNodeDtDocServer As Boolean
		' Only an output buffer for TerGetLine.
		Dim i() As Integer

		Dim pmAppPath As String
		Dim cursorCol, cursorLine, cursorBeginLine, cursorBeginCol As Integer

		Dim merge_pagebegincol, merge_pagebeginline As Integer
		Dim merge_pageendcol, merge_pageendline As Integer

		Dim mem_sect0, mem_sect1, mem_sect2 As Integer
		Dim mem_sectflag As Boolean
		Dim is_preamble, HTML_printing As Boolean
		Dim mem_begincol As Integer
		Dim mem_beginline As Integer

		Try

			is_preamble = False
			HTML_printing = False
			' The page style id carries the HTML flag as an offset of 1000. For example, 1003
			' becomes style 3 with HTML_printing True, so the RTF fields keep their own
			' formatting.
			If selPageStyleId > 1000 Then
				selPageStyleId -= 1000
				HTML_printing = True
			End If

			Dim strEntity As String

			Dim sysDirect As String
			Dim sysFileName As String
			Dim strPurpose As String

			Dim PLName As String

			Dim PONo As String
			Dim MyStr As String

			Dim createDate As Date
			Dim modifyDate As Date
			Dim strCreatedBy As String
			Dim strModifiedBy As String
			Dim strApprovedBy As String
			Dim strStatus As String
			Dim strDocID As String

			Dim titleCreatedDate As String
			Dim titleModifiedDate As String
			Dim titleCreatedBy As String
			Dim titleModifiedBy As String
			Dim titleApprovedBy As String
			Dim titleStatus As String

			Dim beginLine As Integer
			Dim beginCol As Integer
			Dim endLine As Integer
			Dim endCol As Integer
			Dim caretPos As Integer
			Dim merge_sect1 As Integer
			Dim merge_sect2 As Integer

			Dim toc_sect0, toc_sect1, toc_sect2 As Integer
			Dim toc_sectflag As Boolean

			Dim ver_int As Integer
			Dim jntStr As String

			' Each "&" is doubled so the WinForms label shows it literally instead of treating it
			' as a mnemonic prefix.
			_progressBarForm.Label1.Text = "Compiling " & treeNodeDtRow("PolicyName").ToString.Replace("&", "&&") & "..."
			_progressBarForm.Label1.Refresh()

			Dim nodetype_name As String
			' NodeType is text. It is compared case-insensitively with the EnumNodeType names
			' below, so "group" and "Group" match the same branch.
			nodetype_name = CType(treeNodeDtRow.Item("NodeType"), String)

			' In HTML mode Tern1 is emptied and its styles are rebuilt for every node, because
			' each node is saved as its own file at the end.
			If _handBook.ToHtml Then
				_mainForm.Tern1.Data = String.Empty
				_mainForm.Tern1.BackColor = Color.White
				_mainForm.Tern1.ReadOnlyMode = False
				_mainForm.Tern1.SetTerFont("Arial")
				_mainForm.Tern1.SetTerPointSize(11)
				_mainForm.TernWin.SetMarginsOfAllSections(_mainForm.Tern1)
				_mainForm.TernWin.EditHeadingStyle(-1)
				_mainForm.TernWin.EditFieldStyle(selPageStyleId)
				_mainForm.TernWin.EditNormalStyle()
			End If

			'===========================================================================
			If String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 _
			 Or String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then

				' Five blank lines push the entity name down the cover or group header page.
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)

				' Only the PM_ANDS edition takes the name from the client table and turns on the
				' "Prepared by" line. Both tables are read at Rows(0), so an empty table throws
				' into the Catch below.
				If (_mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.PM_ANDS) Then
					strEntity = CType(Module1.PMClientDetailsDtTable.Rows(0).Item("BusiEntityName"), String)
					is_preamble = True
				Else
					strEntity = CType(Module1.GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName"), String)
				End If

				' The start of the entity name is remembered so the caret can return there and
				' style that paragraph after the trailing blank lines are added.
				_mainForm.Tern1.GetTerCursorPos(beginLine, beginCol)
				_mainForm.Tern1.InsertTerText(strEntity)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)

				_mainForm.Tern1.SetTerCursorPos(beginLine, beginCol)
				_mainForm.Tern1.TerSelectParaText()

				If String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Then
					treeNodeDtLastRow = Pages.GetPagesDataRow(selPageStyleId, "Cover")
					If Not treeNodeDtLastRow Is Nothing Then
						' A DBNull or empty BackgroundColor leaves the page colour as it is.
						' Otherwise the stored value is read as an ARGB integer.
						If Not IsDBNull(treeNodeDtLastRow.Item("BackgroundColor")) AndAlso Not String.IsNullOrEmpty(treeNodeDtLastRow.Item("BackgroundColor")) Then
							_mainForm.Tern1.TerSetPageBkColor(Color.FromArgb(treeNodeDtLastRow.Item("BackgroundColor")))
						End If

					End If
					' Handbooks take their styling from the "Cover" page settings, and groups take
					' theirs from "Header".
					PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "EntityName")
				ElseIf String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then
					treeNodeDtLastRow = Pages.GetPagesDataRow(selPageStyleId, "Header")
					If Not treeNodeDtLastRow Is Nothing Then
						If Not IsDBNull(treeNodeDtLastRow.Item("BackgroundColor")) AndAlso Not String.IsNullOrEmpty(treeNodeDtLastRow.Item("BackgroundColor")) Then
							_mainForm.Tern1.TerSetPageBkColor(Color.FromArgb(treeNodeDtLastRow.Item("BackgroundColor")))
						End If

					End If
					PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Header", "EntityName")
				End If
				_mainForm.Tern1.DeselectTerText()
				' The caret is returned after deselecting, as after every styled block, so later
				' inserts do not land inside the styled paragraph.
				_mainForm.Tern1.SetTerCursorPos()

			End If

			'Write the product name
			If String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Then
				' The product name line is written only for the PM product type. Its position is
				' kept in mem_beginline/mem_begincol so it can get the cover style further down.
				If Module1.gbProdType = ProductType.PM Then

					_mainForm.Tern1.GetTerCursorPos(mem_beginline, mem_begincol)
					_mainForm.Tern1.InsertTerText("Policies & Procedures")
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)

				End If

			End If

			'===========================================================================
			'Print policy header/group/handbook information
			'===========================================================================

			_mainForm.Tern1.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)

			' The title start was captured on the line just above. The heading style below is
			' applied at that spot, so it must stay at the beginning of the name.
			_mainForm.Tern1.InsertTerText(treeNodeDtRow.Item("PolicyName").ToString)

			If String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook), True) = 0 Or String.Compare(nodetype_name, [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Group), True) = 0 Then

				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)

				' This point, between the two runs of blank lines, is where the cover or header
				' logo is inserted later. Only handbook and group nodes set it.
				_mainForm.Tern1.GetTerCursorPos(cursorLine, cursorCol)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
			End If

			'Write "Prepared by:" on the cover page
			If String.Compare(nodetype_name, EnumNodeType.Handbook.ToString, True) = 0 Then

				' Only a Handbook node in the PM_ANDS edition gets this line. The consultant name
				' comes from ConLong in the first consultant row.
				If is_preamble Then
					_mainForm.Tern1.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mainForm.Tern1.InsertTerText("Prepared by: ")
					_mainForm.Tern1.InsertTerText(GINIConsultantDetailsDtTable.Rows(0).Item("ConLong"))
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
					_mainForm.Tern1.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mainForm.Tern1.TerSelectParaText()
					PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "PreparedBy")

					_mainForm.Tern1.DeselectTerText()
					_mainForm.Tern1.SetTerCursorPos()

				End If

			End If

			'=====================================================================

			'Do not add page break to section for "All Policies" for same group
			If String.Compare(nodetype_name, EnumNodeType.Handbook.ToString, True) = 0 Or String.Compare(nodetype_name, EnumNodeType.Group.ToString, True) = 0 Then
				' Only the root node, when not exporting HTML, builds the table-of-contents area.
				' Nested groups and all HTML output just get a page break before their content.
				If level = -1 And _handBook.ToHtml = False Then

					_mainForm.Tern1.SetTerCursorPos()
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
					_mainForm.Tern1.SetTerCursorPos()
					_tocBeginCol = 0
					' The TOC start point is taken after the extra newline, so the break and the
					' two blank lines below are placed relative to it.
					_mainForm.Tern1.GetTerCursorPos(_tocBeginLine, _tocBeginCol)

					caretPos = _mainForm.Tern1.TerGetCaretPos
					endLine = 0
					endCol = 0
					_mainForm.Tern1.TerAbsToRowCol(caretPos, endLine, endCol)

					'Turn off orientation to landscape for TOC portion of the document
					_mainForm.Tern1.SetTerCursorPos(cursorBeginLine, cursorBeginCol)
					_mainForm.Tern1.TerSelectParaText()
					_mainForm.Tern1.SetTerPointSize(15)
					_mainForm.Tern1.SetTerParaFmt(1)
					'SetTerParaFmt  Justified  = 1
					_mainForm.Tern1.SetTerCharStyle(2)
					'Set TOCTITLE style 
					'=1 - NormalStyle
					'=-1 for TITLE style
					'=2 for BOLD style
					_mainForm.Tern1.SetTerColor(Color.Red)

					_mainForm.Tern1.DeselectTerText()
					' Two blank lines go in at the TOC start and the page break goes on the next
					' line, which leaves the TOC line on its own page before the content.
					_mainForm.Tern1.SetTerCursorPos(_tocBeginLine)
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)

					_mainForm.Tern1.SetTerCursorPos(_tocBeginLine + 1)
					_mainForm.Tern1.TerPageBreak()

					_mainForm.Tern1.TerSetSectOrient()

					' After the orientation call, the current section's first two values are read
					' back and passed to TerSetSectEx. The same pattern is used after each policy.
					_mainForm.Tern1.TerGetSectInfo(toc_sect0, toc_sect1, toc_sectflag, toc_sect2)
					_mainForm.Tern1.TerSetSectEx(toc_sect0, toc_sect1)

				Else

					' Groups under the root, and every group in HTML mode, start on a new page
					' with a blank line on each side of the break.
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
					_mainForm.Tern1.TerPageBreak()
					_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				End If
			Else
				' Policies get only spacing here; their own section break is added after their
				' body is merged in.
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)
				_mainForm.Tern1.InsertTerText(System.Environment.NewLine)

			End If

			'Check the heading level
			'Set the proper heading style for the certain group/policy level
			If level < 9 Then
				_mainForm.Tern1.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
				If level = -1 Then
					_mainForm.Tern1.TerSelectParaStyle(CType(_mainForm.TernWin.HeadingIdCol("HandbookStyle"), Integer))
				Else
					_mainForm.Tern1.TerSelectParaStyle(_mainForm.TernWin.HeadingIdCol("heading" & CStr(level + 1)))
				End If

				'Write the text values for the policy
				If String.Compare(nodetype_name, EnumNodeType.Handbook.ToString, True) = 0 Then

					_mainForm.Tern1.TerSelectParaText()

					PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "NodeText")
					_mainForm.Tern1.DeselectTerText()

					' The product name line written earlier gets the same cover NodeText style as
					' the title.
					If Module1.gbProdType = ProductType.PM Then
						_mainForm.Tern1.SetTerCursorPos(mem_beginline, mem_begincol)
						_mainForm.Tern1.TerSelectParaText()
						PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Cover", "NodeText")
						_mainForm.Tern1.DeselectTerText()
					End If

					' A logo is drawn only when its Show column is true. It goes at the position
					' saved between the blank lines, with paragraph format 1.
					treeNodeDtLastRow = Logo.GetLogoDataRow(selPageStyleId, "Cover")
					If Not treeNodeDtLastRow Is Nothing Then

						If treeNodeDtLastRow.Item("Show") Then
							_mainForm.Tern1.SetTerCursorPos(cursorLine, cursorCol)
							_mainForm.Tern1.SetTerParaFmt(1)

							' The file name is resolved under the Logo folder beside the
							' executable. For example, a FileName of "crest.png" becomes
							' StartupPath\Logo\crest.png.
							pmAppPath = IO.Path.Combine(Application.StartupPath, "Logo\" & treeNodeDtLastRow.Item("FileName"))

							_mainForm.Tern1.TerInsertPictureFile(pmAppPath)

						End If
					End If


				ElseIf String.Compare(nodetype_name, EnumNodeType.Group.ToString, True) = 0 Then

					' Groups use the "Header" page settings for both title style and logo; the
					' handbook branch above uses "Cover".
					_mainForm.Tern1.TerSelectParaText()

					PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Header", "NodeText")

					_mainForm.Tern1.DeselectTerText()

					treeNodeDtLastRow = Logo.GetLogoDataRow(selPageStyleId, "Header")
					If Not treeNodeDtLastRow Is Nothing Then

						If treeNodeDtLastRow.Item("Show") Then
							_mainForm.Tern1.SetTerCursorPos(cursorLine, cursorCol)
							_mainForm.Tern1.SetTerParaFmt(1)

							pmAppPath = IO.Path.Combine(Application.StartupPath, "Logo\" & treeNodeDtLastRow.Item("FileName"))
							_mainForm.Tern1.TerInsertPictureFile(pmAppPath)

						End If
					End If
				Else
					' Policy nodes only style their title; their body is built in _mergeTern
					' below.
					_mainForm.Tern1.TerSelectParaText()

					PageStyle.ApplyStyleToTextArea(_mainForm.Tern1, selPageStyleId, "Policy", "PolicyTitle")
					_mainForm.Tern1.DeselectTerText()

				End If

				_mainForm.Tern1.SetTerCursorPos()
			End If

			'=============================================================================
			'Print policy details
			If String.Compare(nodetype_name, EnumNodeType.Policy.ToString, True) = 0 Then
				' The scratch editor is cleared and given the same font, margins and styles for
				' every policy, so no earlier policy's content or formatting carries over.
				_mergeTern.Data = String.Empty
				_mergeTern.BackColor = Color.White

				_mergeTern.SetTerFont("Arial")
				_mergeTern.SetTerPointSize(11)

				_mainForm.TernWin.SetMarginsOfAllSections(_mergeTern)

				'memorize the StyleID of the last selected in 'EditListNumbering' function
				'in order to reset back to it after saving other styles
				Dim sel_listStyleId As Integer

				sel_listStyleId = _mainForm.TernWin.EditListNumbering()

				'pass the memorized selected StyleID and move to the original style
				'back after saving into the DB
				_mainForm.TernWin.EditHeadingStyle(sel_listStyleId, _mergeTern)
				'1000 style add is to reserve original style for listing
				Dim defaultStyleId As Integer

				' The scratch editor's field style uses the default page style, not
				' selPageStyleId. The selected style is applied later through
				' ApplyStyleToTextArea.
				defaultStyleId = PageStyle.DefaultStyleId

				'Edit FieldStyle first (alomost same as BodyText)
				_mainForm.TernWin.EditFieldStyle(defaultStyleId, _mergeTern)
				_mainForm.TernWin.EditNormalStyle(_mergeTern)

				Dim leftMargin As Integer = 70
				Dim rightMargin As Integer = 70
				' The 70-pixel left and right margins are converted to twips. At 15 twips per
				' pixel (96 DPI) each margin becomes 1050 twips.
				_mergeTern.TerSetMarginEx(-2, Support.TwipsPerPixelX() * leftMargin, Support.TwipsPerPixelX() * rightMargin, -1, -1, -1, -1)

				'===========================================================================

				titleCreatedDate = Terminology.CreatedDate
				titleModifiedDate = Terminology.ModifiedDate
				titleCreatedBy = Terminology.CreatedBy
				titleModifiedBy = Terminology.ModifiedBy
				titleApprovedBy = Terminology.ApprovedBy
				titleStatus = Terminology.Status

				_curPolicyVersion.UpdateVersionFields(treeNodeDtRow)

				Dim verString As String
				verString = _curPolicyVersion.PolicyMajor.ToString() & "." & _curPolicyVersion.PolicyMinor.ToString _
				& "." & _curPolicyVersion.PolicyBuild.ToString() & "." & _curPolicyVersion.PolicyRevision.ToString()

				'Put the policy values into the variables

				createDate = CDate(treeNodeDtRow.Item("CreatedDate"))
				' CDate on a DBNull date throws, and the Catch reports it for this node.
				modifyDate = CDate(treeNodeDtRow.Item("ModifiedDate"))

				strCreatedBy = treeNodeDtRow.Item("CreatedBy").ToString
				strModifiedBy = treeNodeDtRow.Item("ModifiedBy").ToString
				strApprovedBy = treeNodeDtRow.Item("ApprovedBy").ToString

				ver_int = CType(treeNodeDtRow.Item("StatusID"), Integer)

				' StatusID must convert to Integer; Status.GetSingular turns it into the text
				' shown for Status.
				strStatus = Status.GetSingular(ver_int)

				PONo = IIf(IsDBNull(treeNodeDtRow.Item("PolicyNo")) = True, "", treeNodeDtRow.Item("PolicyNo")).ToString
				PLName = IIf(IsDBNull(treeNodeDtRow.Item("PolicyName")) = True, "", treeNodeDtRow.Item("PolicyName")).ToString
				sysDirect = IIf(IsDBNull(treeNodeDtRow.Item("Description")) = True, "", treeNodeDtRow.Item("Description")).ToString
				strPurpose = IIf(IsDBNull(treeNodeDtRow.Item("Purpose")) = True, "", treeNodeDtRow.Item("Purpose")).ToString
				sysFileName = IIf(IsDBNull(treeNodeDtRow.Item("Scope")) = True, "", treeNodeDtRow.Item("Scope")).ToString
				' Any one blank or whitespace-only field sets the flag and suppresses all three
				' sections. For example, a Purpose of "  " trims to empty, so Description and
				' Scope are also left out. Procedure is printed either way.
				If String.IsNullOrEmpty(sysDirect.Trim) Or _
						String.IsNullOrEmpty(strPurpose.Trim) Or _
						String.IsNullOrEmpty(sysFileName.Trim) Then

					treeNodeDtDocServer = True
				End If

				' The Document column holds the procedure text, which is inserted as RTF under the
				' Procedure label.
				strDocID = IIf(IsDBNull(treeNodeDtRow.Item("Document")) = True, "", treeNodeDtRow.Item("Document")).ToString


				'Create a variable with Joint Tags
				'Loop with If..Then statements to append / onto next Tag
				jntStr = String.Empty

				Dim aryJoints() As DataRow
				'Query for the joints in this policy.
				aryJoints = _jointTags.Select("PolicyTreeID = " & treeNodeDtRow.Item("PolicyTreeID"))
				For i1 As Integer = 0 To aryJoints.GetLength(0) - 1
					If i1 = 0 Then
						jntStr = aryJoints(i1).Item("TagName").ToString
					Else
						jntStr = jntStr & "/" & aryJoints(i1).Item("TagName").ToString
					End If
				Next

				'=========================================================
				'	insert the Details for Posting - After the Policy Header
				'=========================================================
				If _detailsLoc = Handbook.DetailsLoc.AfterPolicyHeader Then
					Call PrintDetailFieldsTMP(_mergeTern, titleCreatedBy, strCreatedBy, titleModifiedBy, strModifiedBy, titleApprovedBy, _
					strApprovedBy, titleCreatedDate, createDate, titleModifiedDate, modifyDate, titleStatus, strStatus, verString, jntStr)
				End If


				' Each field follows the same steps: insert the label and a newline, reserve two
				' blank lines, go back into them to insert the value, style the value range as
				' BodyText, and give the label paragraph the field style.
				_mergeTern.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
				_mergeTern.InsertTerText(Terminology.PolicyRef)
				_mergeTern.InsertTerText(System.Environment.NewLine)

				' The caret moves back into the reserved lines before the value is written. This
				' keeps a blank line between the value and whatever comes next.
				_mergeTern.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
				_mergeTern.InsertTerText(System.Environment.NewLine)
				_mergeTern.InsertTerText(System.Environment.NewLine)
				_mergeTern.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
				_mergeTern.InsertTerText(PONo)

				_mergeTern.GetTerCursorPos(merge_pageendline, merge_pageendcol)

				_mergeTern.SelectTerText(merge_pagebeginline, merge_pagebegincol, merge_pageendline, merge_pageendcol)
				PageStyle.ApplyStyleToTextArea(_mergeTern, selPageStyleId, "Policy", "BodyText")

				_mergeTern.DeselectTerText()
				_mergeTern.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
				' The label paragraph is found again through the start position captured before
				' the label was inserted.
				_mergeTern.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId)
				_mergeTern.SetTerCursorPos()

				'=======================================================================================
				'	insert the Details for Posting - After the Policy Reference
				'=======================================================================================
				If _detailsLoc = Handbook.DetailsLoc.AfterPolicyRef Then
					Call PrintDetailFieldsTMP(_mergeTern, titleCreatedBy, strCreatedBy, titleModifiedBy, strModifiedBy, titleApprovedBy, _
							strApprovedBy, titleCreatedDate, createDate, titleModifiedDate, modifyDate, titleStatus, strStatus, verString, jntStr)
				End If

				_mergeTern.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)

				_mergeTern.InsertTerText(Terminology.Policy)
				_mergeTern.InsertTerText(System.Environment.NewLine)

				_mergeTern.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
				_mergeTern.InsertTerText(System.Environment.NewLine)
				_mergeTern.InsertTerText(System.Environment.NewLine)
				_mergeTern.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
				_mergeTern.InsertTerText(PLName)


				_mergeTern.GetTerCursorPos(merge_pageendline, merge_pageendcol)

				_mergeTern.SelectTerText(merge_pagebeginline, merge_pagebegincol, merge_pageendline, merge_pageendcol)
				PageStyle.ApplyStyleToTextArea(_mergeTern, selPageStyleId, "Policy", "BodyText")

				_mergeTern.DeselectTerText()
				_mergeTern.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
				_mergeTern.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId)
				_mergeTern.SetTerCursorPos()

				If treeNodeDtDocServer = False Then
					'Description for the policy

					_mergeTern.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
					_mergeTern.InsertTerText(Terminology.Description)
					_mergeTern.InsertTerText(System.Environment.NewLine)

					_mergeTern.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mergeTern.InsertTerText(System.Environment.NewLine)
					_mergeTern.InsertTerText(System.Environment.NewLine)
					_mergeTern.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					' Description, Purpose, Scope and Procedure are stored as RTF, so they go in
					' through InsertRtfBuf rather than as plain text.
					_mergeTern.InsertRtfBuf(sysDirect)
					'now check that the last row ended with an empty row, else add one
					_mergeTern.GetTerCursorPos(merge_sect2, merge_sect1)
					_mergeTern.TerGetLine(merge_sect2, MyStr, i)
					' Command 606 is issued only when the line just after the inserted RTF holds
					' fewer than two characters.
					If MyStr.Length < 2 Then
						_mergeTern.TerCommand(606)
					End If


					_mergeTern.GetTerCursorPos(merge_pageendline, merge_pageendcol)
					_mergeTern.SelectTerText(merge_pagebeginline, merge_pagebegincol, merge_pageendline, merge_pageendcol)

					' In HTML printing the RTF keeps its own formatting. The plain reference and
					' title values above get BodyText in both modes.
					If HTML_printing = False Then
						PageStyle.ApplyStyleToTextArea(_mergeTern, selPageStyleId, "Policy", "BodyText")
					End If

					_mergeTern.DeselectTerText()

					_mergeTern.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
					_mergeTern.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId)
					_mergeTern.SetTerCursorPos()


					'Purpose for the policy
					_mergeTern.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
					_mergeTern.InsertTerText(Terminology.Purpose)
					_mergeTern.InsertTerText(System.Environment.NewLine)

					_mergeTern.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mergeTern.InsertTerText(System.Environment.NewLine)
					_mergeTern.InsertTerText(System.Environment.NewLine)
					_mergeTern.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mergeTern.InsertRtfBuf(strPurpose)
					'now check that the last row ended with an empty row, else add one
					_mergeTern.GetTerCursorPos(merge_sect2, merge_sect1)
					_mergeTern.TerGetLine(merge_sect2, MyStr, i)
					If MyStr.Length < 2 Then
						_mergeTern.TerCommand(606)
					End If


					_mergeTern.GetTerCursorPos(merge_pageendline, merge_pageendcol)
					_mergeTern.SelectTerText(merge_pagebeginline, merge_pagebegincol, merge_pageendline, merge_pageendcol)

					If HTML_printing = False Then
						PageStyle.ApplyStyleToTextArea(_mergeTern, selPageStyleId, "Policy", "BodyText")
					End If

					_mergeTern.DeselectTerText()

					_mergeTern.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
					_mergeTern.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId)
					_mergeTern.SetTerCursorPos()

					'Scope for the policy
					_mergeTern.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
					_mergeTern.InsertTerText(Terminology.Scope)
					_mergeTern.InsertTerText(System.Environment.NewLine)

					_mergeTern.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mergeTern.InsertTerText(System.Environment.NewLine)
					_mergeTern.InsertTerText(System.Environment.NewLine)
					_mergeTern.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
					_mergeTern.InsertRtfBuf(sysFileName)
					'now check that the last row ended with an empty row, else add one
					_mergeTern.GetTerCursorPos(merge_sect2, merge_sect1)
					_mergeTern.TerGetLine(merge_sect2, MyStr, i)
					If MyStr.Length < 2 Then
						_mergeTern.TerCommand(606)
					End If


					_mergeTern.GetTerCursorPos(merge_pageendline, merge_pageendcol)
					_mergeTern.SelectTerText(merge_pagebeginline, merge_pagebegincol, merge_pageendline, merge_pageendcol)

					If HTML_printing = False Then
						PageStyle.ApplyStyleToTextArea(_mergeTern, selPageStyleId, "Policy", "BodyText")
					End If

					_mergeTern.DeselectTerText()

					_mergeTern.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
					_mergeTern.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId)
					_mergeTern.SetTerCursorPos()
				End If
				'Procedure for the policy
				_mergeTern.GetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
				_mergeTern.InsertTerText(Terminology.Procedure)
				_mergeTern.InsertTerText(System.Environment.NewLine)

				_mergeTern.GetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
				_mergeTern.InsertTerText(System.Environment.NewLine)
				_mergeTern.InsertTerText(System.Environment.NewLine)
				_mergeTern.SetTerCursorPos(merge_pagebeginline, merge_pagebegincol)
				_mergeTern.InsertRtfBuf(strDocID)
				'now check that the last row ended with an empty row, else add one
				_mergeTern.GetTerCursorPos(merge_sect2, merge_sect1)
				_mergeTern.TerGetLine(merge_sect2, MyStr, i)
				If MyStr.Length < 2 Then
					_mergeTern.TerCommand(606)
				End If

				_mergeTern.GetTerCursorPos(merge_pageendline, merge_pageendcol)
				_mergeTern.SelectTerText(merge_pagebeginline, merge_pagebegincol, merge_pageendline, merge_pageendcol)
				If HTML_printing = False Then
					PageStyle.ApplyStyleToTextArea(_mergeTern, selPageStyleId, "Policy", "BodyText")
				End If

				_mergeTern.DeselectTerText()

				_mergeTern.SetTerCursorPos(treeNodeBeginLine, treeNodeBeginCol)
				_mergeTern.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId)
				_mergeTern.SetTerCursorPos()

				'=================================================================================
				'	insert the Details for Posting - After the Procedure
				'=================================================================================
				If _detailsLoc = Handbook.DetailsLoc.AfterProcedure Then
					Call PrintDetailFieldsTMP(_mergeTern, titleCreatedBy, strCreatedBy, titleModifiedBy, strModifiedBy, titleApprovedBy, _
					strApprovedBy, titleCreatedDate, createDate, titleModifiedDate, modifyDate, titleStatus, strStatus, verString, jntStr)
				End If


				'=======================================================================================================================
				_progressBarForm.Label1.Text = "Compiling " & treeNodeDtRow("PolicyName").ToString.Replace("&", "&&") & "... (1)"
				_progressBarForm.Label1.Refresh()
				Application.DoEvents()

				_mainForm.Tern1.SetTerCursorPos()

				' The whole policy buffer is appended to Tern1 as one block. Only the policy
				' headings and details inside it come from _mergeTern.
				_mainForm.Tern1.InsertRtfBuf(_mergeTern.GetTerBuffer(), -2, 0)

				' The current section's values are read before the break and passed to the new
				' section after its orientation call.
				_mainForm.Tern1.TerGetSectInfo(mem_sect0, mem_sect1, mem_sectflag, mem_sect2)
				_mainForm.Tern1.TerSectBreak()
				_mainForm.Tern1.TerSetSectOrient()
				_mainForm.Tern1.TerSetSectEx(mem_sect0, mem_sect1)

				_mainForm.Tern1.SetTerCursorPos()

			End If

			If _handBook.ToHtml Then

				' Merge fields are filled in before each HTML save.
				_mainForm.Tern1.TerMergeFields("MergeFields", "MergeData")

				'Send the HTML Pages to the Destination location
				_mainForm.Tern1.TerSetHtnLicenseKey("YOUR-HTN-LICENSE-KEY")
				_mainForm.Tern1.TerSetOutputFormat(4)

				' Each node is written to the chosen folder as its PolicyTreeID plus ".html". For
				' example, id 42 becomes 42.html.
				_mainForm.Tern1.SaveTerFile(_handBook.SelPathToHTML & "\" & treeNodeDtRow.Item("PolicyTreeID") & ".html")

			End If

			'===========================================================================
		Catch ex As Exception
			' Errors are shown and not rethrown, so the caller goes on to the next node.
			MessageBox.Show(ex.Message, "Error in PrintTreeNode2", MessageBoxButtons.OK, MessageBoxIcon.Error)

		Finally

			' This runs even after an error, so the bar advances once for every node processed.
			' The bar's Maximum must therefore cover the total number of nodes, because setting
			' Value past Maximum throws.
			_progressBarForm.Label1.Text = ""
			_progressBarForm.Label1.Refresh()

			_progressBarForm.ProgressBar1.Value += 1

		End Try

	End Sub


End Class
