Namespace PLCAP
''' <summary>
''' The dialog that edits one address's remark and explanation (PLCNumInput1's middle click). The
''' caller sets Text, Remarks and Explain, shows it, and on OK reads Remarks and Explain back.
''' </summary>
Public Class RemarksEditForm
    Inherits Form

    ''' <summary>
    ''' RemarksBox is the single-line field, and its Text is where Remarks is kept, so the property
    ''' reads and writes the box itself and the dialog holds no separate copy of the value.
    ''' </summary>
    Friend WithEvents RemarksBox As New TextBox With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' ExplainBox sits in row 1, the only row sized at Percent 100, so it takes all the height left
    ''' over when the form grows, while the remark row and the button row keep their auto size.
    ''' </summary>
    Friend WithEvents ExplainBox As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend WithEvents OKButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Anchor = AnchorStyles.Right}
    ''' <summary>
    ''' The trailing underscore is there because Form already has a CancelButton property, which the
    ''' constructor points at this button.
    ''' </summary>
    Friend WithEvents CancelButton_ As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Left}

    Public Sub New()
        ' Two columns (auto-sized labels, fields taking the rest of the width) by three rows
        ' (remark, explanation, buttons).
        Dim Table As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 3, .Padding = New Padding(6)}
        Table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        Table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Table.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Table.Controls.Add(New Label With {.Text = "Remarks", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 0)
        Table.Controls.Add(RemarksBox, 1, 0)
        Table.Controls.Add(New Label With {.Text = "Explain", .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, 1)
        Table.Controls.Add(ExplainBox, 1, 1)
        ' OK goes under the labels and is anchored right, and Cancel goes under the fields and is
        ' anchored left, so the two buttons meet at the column boundary.
        Table.Controls.Add(OKButton, 0, 2)
        Table.Controls.Add(CancelButton_, 1, 2)
        Controls.Add(Table)
        ' The buttons' DialogResult values close the dialog and become ShowDialog's result without
        ' click handlers, and AcceptButton and CancelButton tie Enter and Esc to them.
        AcceptButton = OKButton
        CancelButton = CancelButton_
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 200)
    End Sub

    ''' <summary>The remark shown beside the address.</summary>
    Public Property Remarks As String
        Get
            ' This reads the box itself, so after Cancel it returns whatever was typed, not the
            ' value set before the dialog was shown.
            Return RemarksBox.Text
        End Get
        Set(value As String)
            RemarksBox.Text = value
        End Set
    End Property

    ''' <summary>The longer explanation of the address.</summary>
    Public Property Explain As String
        Get
            Return ExplainBox.Text
        End Get
        Set(value As String)
            ExplainBox.Text = value
        End Set
    End Property
End Class
End Namespace
