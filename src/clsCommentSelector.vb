''' <summary>
''' Shows a modal dialog for picking, editing and adding entries in a list of comments, working
''' directly on the list it is given so that every change reaches the caller's list at once. The
''' constructor builds the controls in code, fills the list box with the comment names and
''' preselects a comment by name. It then blocks in the dialog until OK closes it. List box position
''' i always stands for comments(i), because loading, adding and renaming keep the two in the same
''' order. Selection changes copy the chosen comment into the name and body boxes, and the buttons
''' write those boxes back as a change or as a new comment. The form is disposed after this single
''' showing.
''' </summary>
Public Class clsCommentSelector
    Dim myForm As Form
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbComments As System.Windows.Forms.ListBox
    Friend WithEvents pnlCommentName As System.Windows.Forms.Panel
    Friend WithEvents tbCommentName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlCommentBody As System.Windows.Forms.Panel
    Friend WithEvents btnCommentOK As System.Windows.Forms.Button
    Friend WithEvents btnCommentClear As System.Windows.Forms.Button
    Friend WithEvents btnCommentNew As System.Windows.Forms.Button
    Friend WithEvents btnCommentChange As System.Windows.Forms.Button
    Friend WithEvents tbCommentBody As System.Windows.Forms.TextBox
    ' ************************************************************
    Public Property comments As List(Of clsComment)
    ''' <summary>
    ''' Mirrors lbComments.SelectedIndex, with -1 meaning nothing is selected; the change button
    ''' uses it to decide which comment to overwrite.
    ''' </summary>
    Public Property currentSelectedCommentIndex As Integer = -1
    ' ************************************************************
    Public Sub New()

    End Sub

    Public Sub New(ByRef cl As Collections.Generic.List(Of clsComment), ByVal commentName As String)
        ' This stores the caller's list itself, not a copy, so added and edited comments show up
        ' in the caller's list.
        comments = cl
        ' The controls must exist before displayComments fills lbComments. The selection handler
        ' is also attached here, so setting SelectedIndex below fills the name and body boxes.
        createFormContents()
        displayComments()
        ' For example, with names "A" and "B" and commentName "B", the index is 1: "B" is
        ' highlighted and its text is shown. An unmatched name gives -1, which leaves nothing
        ' selected and the boxes empty.
        lbComments.SelectedIndex = getCommentIndex(commentName)
        showForm()
    End Sub

    ' ************************************************************
    Public Sub showForm()
        Try
            ' ShowDialog blocks until the form closes, so the constructor returns only after the
            ' user is done. The Finally disposes the form even if the dialog throws.
            myForm.ShowDialog()
        Finally
            myForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first comment whose name equals commentName, so with duplicate
    ''' names the earliest wins. Returns -1 when nothing matches or the list is empty.
    ''' </summary>
    Private Function getCommentIndex(ByVal commentName As String) As Integer
        For i = 0 To comments.Count - 1
            If comments(i).name = commentName Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Adds the names in list order, which makes each list box index equal the index of its comment
    ''' in comments.
    ''' </summary>
    Private Sub displayComments()
        lbComments.Items.Clear()
        For i = 0 To comments.Count - 1
            lbComments.Items.Add(comments(i).name)
        Next
    End Sub

    Private Sub initializeFormContents()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lbComments = New System.Windows.Forms.ListBox()
        Me.tbCommentBody = New System.Windows.Forms.TextBox()
        Me.pnlCommentName = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbCommentName = New System.Windows.Forms.TextBox()
        Me.pnlCommentBody = New System.Windows.Forms.Panel()
        Me.btnCommentChange = New System.Windows.Forms.Button()
        Me.btnCommentNew = New System.Windows.Forms.Button()
        Me.btnCommentClear = New System.Windows.Forms.Button()
        Me.btnCommentOK = New System.Windows.Forms.Button()
        Me.myForm = New System.Windows.Forms.Form()
    End Sub

    Private Sub createFormContents()

        ' Every control must be created before the With blocks below set its properties.
        initializeFormContents()
        ' This builds a 2×2 grid. Row 0 is fixed at 40 px and row 1 takes the rest. Column 0 gets
        ' about 38% of the width and column 1 about 62%. The list box sits in the lower left, the
        ' name panel in the upper right and the body panel in the lower right, and the upper-left
        ' cell stays empty.
        With Me.tlpMain
            .ColumnCount = 2
            .ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 37.86982!))
            .ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 62.13018!))
            .Controls.Add(Me.lbComments, 0, 1)
            .Controls.Add(Me.pnlCommentName, 1, 0)
            .Controls.Add(Me.pnlCommentBody, 1, 1)
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Location = New System.Drawing.Point(0, 0)
            .Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
            .Name = "tlpMain"
            .RowCount = 2
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
            .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            .Size = New System.Drawing.Size(594, 513)
            .TabIndex = 0
        End With
        With Me.lbComments
            .Dock = System.Windows.Forms.DockStyle.Fill
            .FormattingEnabled = True
            .ItemHeight = 16
            .Location = New System.Drawing.Point(3, 43)
            .Name = "lbComments"
            .Size = New System.Drawing.Size(218, 467)
            .TabIndex = 0
        End With
        With Me.tbCommentBody
            .Location = New System.Drawing.Point(3, 3)
            .Multiline = True
            .Name = "txtCommentBody"
            .Size = New System.Drawing.Size(358, 294)
            .TabIndex = 1
        End With
        With Me.pnlCommentName
            .Controls.Add(Me.tbCommentName)
            .Controls.Add(Me.Label1)
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Location = New System.Drawing.Point(227, 3)
            .Name = "pnlCommentName"
            .Size = New System.Drawing.Size(364, 34)
            .TabIndex = 2
        End With
        With Me.Label1
            .AutoSize = True
            .Location = New System.Drawing.Point(3, 10)
            .Name = "Label1"
            .Size = New System.Drawing.Size(46, 16)
            .TabIndex = 0
            .Text = "Name:"
        End With
        With Me.tbCommentName
            .Location = New System.Drawing.Point(55, 7)
            .Name = "TextBox1"
            .Size = New System.Drawing.Size(240, 23)
            .TabIndex = 1
        End With
        With Me.pnlCommentBody
            .Controls.Add(Me.btnCommentOK)
            .Controls.Add(Me.btnCommentClear)
            .Controls.Add(Me.btnCommentNew)
            .Controls.Add(Me.btnCommentChange)
            .Controls.Add(Me.tbCommentBody)
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Location = New System.Drawing.Point(227, 43)
            .Name = "pnlCommentBody"
            .Size = New System.Drawing.Size(364, 467)
            .TabIndex = 3
        End With
        With Me.btnCommentChange
            .Location = New System.Drawing.Point(6, 303)
            .Name = "btnCommentChange"
            .Size = New System.Drawing.Size(120, 33)
            .TabIndex = 2
            .Text = "change"
            .UseVisualStyleBackColor = True
        End With
        With Me.btnCommentNew
            .Location = New System.Drawing.Point(6, 342)
            .Name = "btnCommentNew"
            .Size = New System.Drawing.Size(120, 33)
            .TabIndex = 3
            .Text = "add as new"
            .UseVisualStyleBackColor = True
        End With
        With Me.btnCommentClear
            .Location = New System.Drawing.Point(235, 303)
            .Name = "btnCommentClear"
            .Size = New System.Drawing.Size(120, 33)
            .TabIndex = 4
            .Text = "clear fields"
            .UseVisualStyleBackColor = True
        End With
        With Me.btnCommentOK
            .Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .Location = New System.Drawing.Point(236, 417)
            .Name = "btnCommentOK"
            .Size = New System.Drawing.Size(119, 41)
            .TabIndex = 5
            .Text = "OK"
            .UseVisualStyleBackColor = True
        End With
        With Me.myForm
            .AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
            .AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            .ClientSize = New System.Drawing.Size(594, 513)
            .Controls.Add(Me.tlpMain)
            .Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            .Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
            .Name = "frm_temp_Comments"
            .Text = "frm_temp_Comments"
            Me.tlpMain.ResumeLayout(False)
            Me.pnlCommentName.ResumeLayout(False)
            Me.pnlCommentName.PerformLayout()
            Me.pnlCommentBody.ResumeLayout(False)
            Me.pnlCommentBody.PerformLayout()
            .ResumeLayout(False)
        End With

        ' The handlers are attached by hand because these controls are built in code and no method
        ' has a Handles clause.
        AddHandler Me.lbComments.SelectedIndexChanged, AddressOf handler_lbComments_SelectedIndexChanged
        AddHandler Me.btnCommentChange.Click, AddressOf handler_btnCommentChange_Click
        AddHandler Me.btnCommentNew.Click, AddressOf handler_btnCommentNew_Click
        AddHandler Me.btnCommentClear.Click, AddressOf handler_btnCommentClear_Click
        AddHandler Me.btnCommentOK.Click, AddressOf handler_btnCommentOK_Click
    End Sub

    Private Sub handler_lbComments_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lb As ListBox = CType(sender, ListBox)
        ' A cleared selection gives -1, which displayCommentDetails ignores, so the text boxes
        ' keep what they hold.
        currentSelectedCommentIndex = lb.SelectedIndex
        displayCommentDetails(currentSelectedCommentIndex)
    End Sub

    Private Sub handler_btnCommentChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no selection this does nothing. Unlike adding, it does not check for an empty name
        ' or body.
        If currentSelectedCommentIndex > -1 Then
            With comments(currentSelectedCommentIndex)
                .name = tbCommentName.Text
                .body = tbCommentBody.Text
                ' Replacing the list box item at the same index keeps the displayed name in step
                ' with the edited comment.
                lbComments.Items.Item(currentSelectedCommentIndex) = .name
            End With
        End If
    End Sub

    Private Sub handler_btnCommentNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myProblems As String
        myProblems = ""

        If tbCommentName.Text = "" Then
            ' Each problem is put on its own line after a CR LF. When both boxes are empty, the
            ' message therefore lists both problems under the heading line.
            myProblems &= Chr(13) & Chr(10) & "The comments name cannot be empty."
        End If

        If tbCommentBody.Text = "" Then
            myProblems &= Chr(13) & Chr(10) & "The comments body cannot be empty."
        End If

        If myProblems = "" Then
            Dim currentComment As New clsComment(tbCommentName.Text, tbCommentBody.Text, False)
            ' The comment is added to both the list and the list box, so their indices stay
            ' aligned. The selection index is not changed, so the new entry is not selected.
            comments.Add(currentComment)
            lbComments.Items.Add(currentComment.name)
        Else
            myMessage = New frmMessage("e", "Data error(s).", "The following problems occurred:" & myProblems, Nothing)
            Exit Sub
        End If
    End Sub

    Private Sub handler_btnCommentClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tbCommentName.Text = ""
        tbCommentBody.Text = ""
        ' Setting SelectedIndex to -1 raises SelectedIndexChanged, which sets
        ' currentSelectedCommentIndex to -1. A later change click then does nothing until another
        ' comment is selected.
        lbComments.SelectedIndex = -1
    End Sub

    Private Sub handler_btnCommentOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Closing the form ends ShowDialog in showForm, which then disposes the form. No edits are
        ' rolled back, since every button already wrote to the list directly.
        myForm.Close()
    End Sub

    Private Sub displayCommentDetails(ByVal commentIndex As Integer)
        ' An index of -1 leaves both text boxes as they are. Any other index must be within
        ' comments, which holds because it comes from the aligned list box.
        If commentIndex > -1 Then
            With comments(commentIndex)
                tbCommentName.Text = .name
                tbCommentBody.Text = .body
            End With
        End If
    End Sub

End Class
