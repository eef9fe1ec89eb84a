Imports System.Data.SqlClient
Imports SubSystems

Partial Public Class PolicyTree

    ' Local reference to the Application main form.

    ' The policy fields to be shown when creating a printout of the policy.

    ''' <summary>
    ''' Print the details of a policy using the Tern MultiLine object.
    ''' </summary>
    ''' <param name="tmp">The Tern MultiLine object to use to print the policy details.</param>
    Public Sub PrintDetailFieldsTMP(ByRef tmp As TE.Tern,
                                    ByVal createdByLabel As String,
                                    ByVal createdBy As String,
                                    ByVal modifiedByLabel As String,
                                    ByVal modifiedBy As String,
                                    ByVal approvedByLabel As String,
                                    ByVal approvedBy As String,
                                    ByVal createdDateLabel As String,
                                    ByVal createdDate As Date,
                                    ByVal modifiedDateLabel As String,
                                    ByVal modifiedDate As Date,
                                    ByVal statusLabel As String,
                                    ByVal statusString As String,
                                    ByVal PolicyVersion As String,
                                    ByVal tags As String)

        ' hfRow/hfCol save where the notice starts, so its paragraph can be styled after the text
        ' and its two line breaks have been inserted.
        Dim hfRow, hfCol As Integer
        Dim ftRow, ftCol As Integer
        tmp.GetTerCursorPos(hfRow, hfCol)
        tmp.InsertTerText("This document is controlled", True)
        tmp.InsertTerText(vbCrLf & vbNullChar, True)
        tmp.InsertTerText(vbCrLf & vbNullChar, True)

        ' The cursor returns to the saved start before the field paragraph style from the main
        ' form's TernWin is applied, so the style lands on the notice rather than on the trailing
        ' breaks.
        tmp.SetTerCursorPos(hfRow, hfCol, True)
        tmp.TerSelectParaStyle(_mainForm.TernWin.FieldStyleId, True)
        tmp.SetTerCursorPos(-1, 0, True)
        ' ftRow/ftCol save the insertion point before two more line breaks are added; returning to
        ' it puts the table ahead of those breaks, leaving blank lines after the table.
        tmp.GetTerCursorPos(ftRow, ftCol)
        tmp.InsertTerText(vbCrLf & vbNullChar, True)
        tmp.InsertTerText(vbCrLf & vbNullChar, True)
        tmp.SetTerCursorPos(ftRow, ftCol, True)

        ' Rows 0 to 2 always hold version, creator and modifier on the left and the created date,
        ' modified date and status on the right. A fourth row is added if either Tags or
        ' Approvedby is chosen. For example, with Tags true and Approvedby false there are 4 rows,
        ' and cells 2 and 3 of row 3 stay empty.
        Dim noBoxRows As Integer = 3
        If _includeFields.Tags Or _includeFields.Approvedby Then
            noBoxRows = 4
        End If
        ' The four columns form two label and value pairs: columns 0 and 1 on the left, columns 2
        ' and 3 on the right.
        tmp.TerCreateTable(noBoxRows, 4, True)
        ' The whole table is selected so that a single border call covers every cell.
        tmp.TerSelectTable(0, True)
        tmp.TerCellBorder2(4, 10, 10, 10, 10, False, True)
        ' Each cell is reached with TerPosTable by row and then column before its text is
        ' inserted.
        tmp.TerPosTable(-1, 0, 0, 0, True)
        tmp.InsertTerText("Version: ", True)
        tmp.TerPosTable(-1, 0, 1, 0, True)
        tmp.InsertTerText(PolicyVersion, True)
        tmp.TerPosTable(-1, 1, 0, 0, True)
        tmp.InsertTerText(createdByLabel + ": ", True)
        tmp.TerPosTable(-1, 1, 1, 0, True)
        tmp.InsertTerText(createdBy, True)
        tmp.TerPosTable(-1, 2, 0, 0, True)
        tmp.InsertTerText(modifiedByLabel & ": ", True)
        tmp.TerPosTable(-1, 2, 1, 0, True)
        tmp.InsertTerText(modifiedBy, True)
        If _includeFields.Tags Then
            tmp.TerPosTable(-1, 3, 0, 0, True)
            tmp.InsertTerText("Tag: ", True)
            tmp.TerPosTable(-1, 3, 1, 0, True)
            tmp.InsertTerText(tags, True)
        End If

        ' The dates are written with Date.ToString(), so their format follows the current culture.
        tmp.TerPosTable(-1, 0, 2, 0, True)
        tmp.InsertTerText(createdDateLabel + ": ", True)
        tmp.TerPosTable(-1, 0, 3, 0, True)
        tmp.InsertTerText(createdDate.ToString(), True)

        tmp.TerPosTable(-1, 1, 2, 0, True)
        tmp.InsertTerText(modifiedDateLabel + ": ", True)
        tmp.TerPosTable(-1, 1, 3, 0, True)
        tmp.InsertTerText(modifiedDate.ToString(), True)
        tmp.TerPosTable(-1, 2, 2, 0, True)
        tmp.InsertTerText(statusLabel + ":", True)
        tmp.TerPosTable(-1, 2, 3, 0, True)
        tmp.InsertTerText(statusString, True)

        If _includeFields.Approvedby Then
            tmp.TerPosTable(-1, 3, 2, 0, True)
            tmp.InsertTerText(approvedByLabel & ": ", True)
            tmp.TerPosTable(-1, 3, 3, 0, True)
            tmp.InsertTerText(approvedBy, True)
        End If

        ' Formatting is applied by column only after all the text is in place, so each column
        ' selection styles text that already exists. Label columns 0 and 2 get black 10-point text
        ' with char style 2.
        tmp.TerPosTable(-1, 0, 0, 0, True)
        tmp.TerSelectCol(True)
        tmp.SetTerColor(Color.Black, True)
        tmp.SetTerCharStyle(2, True, True)
        tmp.SetTerPointSize(10, True)

        tmp.TerPosTable(-1, 0, 2, 0, True)
        tmp.TerSelectCol(True)
        tmp.SetTerColor(Color.Black, True)
        tmp.SetTerCharStyle(2, True, True)
        tmp.SetTerPointSize(10, True)

        ' Value columns 1 and 3 get RGB(31, 73, 125) 9-point text, without the char style used on
        ' the labels.
        tmp.TerPosTable(-1, 0, 1, 0, True)
        tmp.TerSelectCol(True)
        tmp.SetTerColor(Color.FromArgb(31, 73, 125), True)
        tmp.SetTerPointSize(9, True)

        tmp.TerPosTable(-1, 0, 3, 0, True)
        tmp.TerSelectCol(True)
        tmp.SetTerColor(Color.FromArgb(31, 73, 125), True)
        tmp.SetTerPointSize(9, True)
        ' This repeats the cursor move made after the notice was styled, so the cursor is not left
        ' in the last styled value column.
        tmp.SetTerCursorPos(-1, 0, True)
    End Sub

End Class
