' A DataGrid column style that edits cells through a hidden DataGridComboBox bound to a DataTable.
' Edit places the combo over the current cell and shows it, and Commit, Abort and ConcedeFocus
' hide it again. Commit writes only when an edit is open and the dropdown has been opened, which
' sets b_test, and when CheckTransition accepts the move from the old list position to the new
' one. A refused move shows a message whose header language comes from the ini file. Edit stores
' the source and row so that picking from the list can commit at once, and painting draws the cell
' text itself.
Imports System.Data.OleDb

Public Class DataGridComboBoxColumnStyle
    Inherits DataGridColumnStyle

    ''' <summary>
    ''' Pixel insets used both to shrink the combo inside the cell and to push painted text down.
    ''' </summary>
    Private xMargin As Integer = 2
    Private yMargin As Integer = 1
    Private WithEvents Combo As New DataGridComboBox()
    Private _DisplayMember As String
    Private _ValueMember As String
    ''' <summary>
    ''' Text of the cell when Edit began; RollBack puts it back into the combo.
    ''' </summary>
    Private OldVal As String = String.Empty
    ''' <summary>
    ''' Set at the end of Edit and cleared by EndEdit; while False, Commit returns True without
    ''' writing.
    ''' </summary>
    Private InEdit As Boolean = False
    Private sLang As String
    Private sError As String
    ''' <summary>
    ''' Remembered by Edit because the SelectionChangeCommitted handler receives no source or row of
    ''' its own.
    ''' </summary>
    Private EditSource As CurrencyManager
    Private EditRow As Integer


    ''' <summary>
    ''' Turns the column indexes into names via Columns(i).ToString(), then binds the combo; it
    ''' stays invisible until Edit shows it.
    ''' </summary>
    Public Sub New(ByRef DataSource As DataTable, ByVal DisplayMember As Integer, ByVal ValueMember As Integer)
        MyBase.New()
        _DisplayMember = DataSource.Columns(DisplayMember).ToString()
        _ValueMember = DataSource.Columns(ValueMember).ToString()
        With Combo
            .Visible = False
            .DataSource = DataSource
            .DisplayMember = _DisplayMember
            .ValueMember = _ValueMember
        End With
    End Sub

    ''*For each Lang set, set the default error message
    Private Sub ReadIniFile()
        Dim _ds_xml As New DataSet
        Dim dt As DataTable
        Dim drs As DataRowCollection
        Dim rowCount As Integer
        Dim description As String
        ' Reads the sync_ini table of synchrocopy_ini.xml under the user's
        ' ApplicationData\Synchrocopy folder, as rows of description/value pairs.
        Dim sTmpIniFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"

        _ds_xml.ReadXml(sTmpIniFolder & "synchrocopy_ini.xml")
        dt = _ds_xml.Tables("sync_ini")
        drs = dt.Rows
        ' The placeholders remain when no "Lang" row exists.
        sLang = "#error0#"
        sError = "#error1#"
        ' The first "Lang" row decides: EN, FR or ES set the message and return, and any other
        ' value stops the loop, leaving the placeholder message.
        For rowCount = 0 To drs.Count - 1
            description = drs(rowCount).Item("description")

            Select Case description
                Case "Lang"
                    sLang = drs(rowCount).Item("value")

                    Select Case sLang
                        Case "EN"
                            sError = "Authorised Status =>"
                            Return
                        Case "FR"
                            sError = "Statuts autorisés =>"
                            Return
                        Case "ES"
                            sError = "Estatutos autorizados =>"
                            Return
                        Case Else
                            Exit For
                    End Select
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Same as the index constructor but takes the member names directly.
    ''' </summary>
    Public Sub New(ByRef DataSource As DataTable, ByVal DisplayMember As String, ByVal ValueMember As String)
        MyBase.New()
        With Combo
            .Visible = False
            .DataSource = DataSource
            .DisplayMember = DisplayMember
            .ValueMember = ValueMember
        End With
    End Sub


    ''' <summary>
    ''' The text is restored before hiding so the combo never keeps an unsaved choice; EndEdit then
    ''' clears InEdit.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal RowNum As Integer)
        RollBack()
        HideComboBox()
        EndEdit()

    End Sub
    Protected Overrides Function Commit(ByVal DataSource As CurrencyManager, _
         ByVal RowNum As Integer) As Boolean
        Dim strError As String
        ' Hiding first means every return path below leaves the combo hidden.
        HideComboBox()
        If InEdit = False Then
            Return True
        End If
        ' b_test is set only by the combo's DropDown event, so an edit where the list was never
        ' opened writes nothing.
        If Combo.b_test = False Then
            Return True
        End If

        ' The ini file is read again on every commit that gets this far, so the message language
        ' follows the file's current content.
        ReadIniFile()

        Try
            Dim newValue As Object = Combo.SelectedValue
            Dim Old_index As Integer

            Old_index = Combo.old_index
            ' A negative old index means nothing was selected when the list opened; the commit is
            ' then accepted without writing.
            If Old_index < 0 Then
                Return True
            End If
            ' List positions, not values, are compared, so the order of rows in the combo's
            ' DataSource must follow the status numbering used by strArrayStatus. On refusal the
            ' selection is reset and True is still returned, so the grid leaves the edit with
            ' nothing written.
            If CheckTransition(Combo.old_index, Combo.SelectedIndex, strError) = False Then
                Combo.SelectedIndex = Combo.old_index
                MessageBox.Show(sError & vbCrLf & strError)
                Return True
            End If
            ' Mirrors GetText, which shows DBNull as NullText: choosing that text stores DBNull
            ' again.
            If NullText.Equals(newValue) Then
                newValue = Convert.DBNull
            End If
            SetColumnValueAtRow(DataSource, RowNum, newValue)
        Catch ex As Exception
            ' Returning False tells the grid the commit failed, after the combo text is put back.
            RollBack()
            Return False
        End Try
        EndEdit()
        ' Cleared so a later commit without a new dropdown returns early.
        Combo.b_test = False
        Return True
    End Function
    ''*Check if the transition is valid
    ''*I use Order status id
    Private Function CheckTransition(ByVal iFrom As Integer, ByVal iTo As Integer, ByRef strError As String) As Boolean
        ' Keeping the same status is always allowed, and strError is then left untouched. For
        ' example, from 0 to 4 returns True; from 0 to 6 returns False with strError listing
        ' statuses 0, 4 and 5.
        If iFrom = iTo Then
            Return True
        End If
        ' Each case fills strError with the status texts for the message and returns True only for
        ' its allowed targets.
        Select Case iFrom
            Case 0 'strArrayStatus(0) is define in bas_public.vb
                strError = strArrayStatus(0) & vbCrLf & strArrayStatus(4) & vbCrLf & strArrayStatus(5)
                If iTo = 4 Or iTo = 5 Then
                    Return True
                End If
            Case 1
                strError = strArrayStatus(1) & vbCrLf & strArrayStatus(4) & vbCrLf & strArrayStatus(5)
                If iTo = 4 Or iTo = 5 Then
                    Return True
                End If
            Case 2
                strError = strArrayStatus(2) & vbCrLf & strArrayStatus(4) & vbCrLf & strArrayStatus(5)
                If iTo = 4 Or iTo = 5 Then
                    Return True
                End If
            Case 3
                strError = strArrayStatus(3) & vbCrLf & strArrayStatus(4) & vbCrLf & strArrayStatus(5)
                If iTo = 4 Or iTo = 5 Then
                    Return True
                End If
            Case 4 'Does not wait any more
                strError = strArrayStatus(4) & vbCrLf & strArrayStatus(5)
                If iTo = 5 Then
                    Return True
                End If
            Case 5 '* Does not cancel any more
                strError = strArrayStatus(5) & vbCrLf & strArrayStatus(4)
                If iTo = 4 Then
                    Return True
                End If
            Case 6
                strError = strArrayStatus(6) & vbCrLf & strArrayStatus(0) & vbCrLf & strArrayStatus(4) _
                    & vbCrLf & strArrayStatus(5)
                If iTo = 0 Or iTo = 4 Or iTo = 5 Then
                    Return True
                End If
            Case 7
                strError = strArrayStatus(8) & vbCrLf & strArrayStatus(7)
                If iTo = 8 Then
                    Return True
                End If
            Case 8
                strError = strArrayStatus(7) & vbCrLf & strArrayStatus(8)
                If iTo = 7 Then
                    Return True
                End If

            Case 9
                strError = strArrayStatus(9) & vbCrLf & strArrayStatus(4) & vbCrLf & strArrayStatus(5)
                If iTo = 4 Or iTo = 5 Then
                    Return True
                End If
            Case Else
                ' An index outside 0 to 9 is always refused, with the index put into the message.
                strError = "Error CheckTransition " & iFrom
                Return False
        End Select
        ' Reached when the target is not among the current case's allowed targets.
        Return False
    End Function


    Protected Overrides Sub ConcedeFocus()

        ' Hides the combo without committing or clearing InEdit.
        Combo.Visible = False

    End Sub
    Protected Overrides Sub Edit(ByVal Source As CurrencyManager, _
         ByVal Rownum As Integer, ByVal Bounds As Rectangle, _
         ByVal [ReadOnly] As Boolean, _
         ByVal InstantText As String, _
         ByVal CellIsVisible As Boolean)

        Combo.Text = String.Empty
        ' The unshrunk bounds are kept to position a hidden combo and to invalidate the cell area.
        Dim r As Rectangle = Bounds
        OldVal = GetText(GetColumnValueAtRow(Source, Rownum))
        If CellIsVisible Then
            ' For a 100x20 cell at (0,0) the combo ends up at (2,1) with size 96x19.
            Bounds.Offset(xMargin, yMargin)
            Bounds.Width = Bounds.Width - xMargin * 2
            Bounds.Height = Bounds.Height - yMargin

            Combo.Bounds = Bounds
            Combo.Visible = True
        Else
            Combo.Bounds = r
            Combo.Visible = False
        End If

        ' Selects the list item whose value matches the cell's current value, passed as text.
        Combo.SelectedValue = GetText(GetColumnValueAtRow(Source, Rownum))

        If Not (InstantText Is Nothing) Then
            ' A key typed to start the edit overrides the stored value.
            Combo.SelectedValue = InstantText
        End If

        Combo.RightToLeft = Me.DataGridTableStyle.DataGrid.RightToLeft

        Combo.Focus()

        ' Without typed text the whole text is selected; with it the caret goes to the end so
        ' typing continues.
        If InstantText Is Nothing Then
            Combo.SelectAll()
        Else
            Dim length As Integer = Combo.Text.Length
            Combo.Select(length, 0)
        End If

        If Combo.Visible Then
            Me.DataGridTableStyle.DataGrid.Invalidate(r)
        End If

        ' These three assignments make a following SelectionChangeCommitted commit this row.
        EditSource = Source
        EditRow = Rownum
        InEdit = True
    End Sub

    ''' <summary>
    ''' Commits a pick from the list at once: a read-only grid on Mono aborts the edit instead of
    ''' committing it when the cell is left. Leaving the cell afterwards finds InEdit False.
    ''' </summary>
    Private Sub Combo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo.SelectionChangeCommitted
        ' Commit's result is ignored here.
        Commit(EditSource, EditRow)
    End Sub
    Protected Overloads Overrides Function GetMinimumHeight() As Integer

        ' Never shorter than the combo's own preferred height plus the top inset.
        Return Combo.PreferredHeight + yMargin

    End Function
    Protected Overloads Overrides Function GetPreferredHeight( _
        ByVal g As Graphics, _
        ByVal Value As Object) As Integer

        Dim nHeight As Integer = 0
        Dim nNbr As Integer = 0
        Dim Stp As String

        ' One text line per CRLF plus one. For "a" & vbCrLf & "b", the first search finds index 1
        ' and moves to 3, the second finds nothing, so the count is 2 and the height is twice the
        ' font height plus yMargin.
        Stp = GetText(Value)
        ' One line more than the line breaks found.
        While nHeight <> -1
            nHeight = Stp.IndexOf(vbCrLf, nHeight)
            If nHeight <> -1 Then nHeight += vbCrLf.Length
            nNbr += 1
        End While
        Return Me.DataGridTableStyle.DataGrid.Font.Height * nNbr + yMargin
    End Function
    Protected Overloads Overrides Function GetPreferredSize( _
        ByVal g As Graphics, _
        ByVal Value As Object) As Size

        ' Measured text rounded up, widened by both side insets and the grid line, heightened by
        ' the top inset.
        Dim size As Size = Size.Ceiling( _
        g.MeasureString(GetText(Value), Me.DataGridTableStyle.DataGrid.Font))

        size.Width += xMargin * 2 + DataGridTableGridLineWidth
        size.Height += yMargin

        Return size
    End Function
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, _
        ByVal Bounds As Rectangle, _
        ByVal Source As CurrencyManager, _
         ByVal RowNum As Integer)

        ' Delegates with left-to-right text.
        Paint(g, Bounds, Source, RowNum, False)
    End Sub
    Protected Overloads Overrides Sub Paint( _
         ByVal g As Graphics, _
         ByVal Bounds As Rectangle, _
         ByVal Source As CurrencyManager, _
         ByVal RowNum As Integer, _
         ByVal AlignToRight As Boolean)

        Dim s As String = GetText(GetColumnValueAtRow(Source, RowNum))
        PaintText(g, Bounds, s, AlignToRight)
    End Sub
    Protected Overloads Overrides Sub Paint( _
         ByVal g As Graphics, _
         ByVal Bounds As Rectangle, _
         ByVal Source As CurrencyManager, _
         ByVal RowNum As Integer, _
         ByVal BackBrush As Brush, _
         ByVal ForeBrush As Brush, _
         ByVal AlignToRight As Boolean)

        Dim s As String = GetText(GetColumnValueAtRow(Source, RowNum))
        PaintText(g, Bounds, s, BackBrush, ForeBrush, AlignToRight)
    End Sub
    ''' <summary>
    ''' Moves the combo from a previous grid's controls to the new grid so it can be positioned over
    ''' that grid's cells.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal Value As DataGrid)
        MyBase.SetDataGridInColumn(Value)

        If Not (Combo.Parent Is Value) Then
            If Not (Combo.Parent Is Nothing) Then
                Combo.Parent.Controls.Remove(Combo)
            End If
        End If
        If Not (Value Is Nothing) Then
            Value.Controls.Add(Combo)
            ' Handing the grid's context on fills the list from DataSource also where adding the
            ' combo to a grid already shown does not raise BindingContextChanged (Mono).
            Combo.BindingContext = Value.BindingContext
        End If
    End Sub
    Protected Overrides Sub UpdateUI(ByVal Source As CurrencyManager, _
         ByVal RowNum As Integer, ByVal InstantText As String)

        Combo.Text = GetText(GetColumnValueAtRow(Source, RowNum))
        If Not InstantText Is Nothing Then
            Combo.Text = InstantText
        End If
    End Sub

    Private ReadOnly Property DataGridTableGridLineWidth() As Integer
        Get

            ' A solid grid line takes one pixel of width; other styles take none.
            If Me.DataGridTableStyle.GridLineStyle = DataGridLineStyle.Solid Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property

    Private Sub EndEdit()
        InEdit = False
        ' Repaints the column so the cell shows its stored value rather than the combo.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' DBNull shows as NullText, Nothing as an empty string, and anything else through ToString.
    ''' </summary>
    Private Function GetText(ByVal Value As Object) As String

        If Value Is System.DBNull.Value Then
            Return Me.NullText

        ElseIf Not (Value Is Nothing) Then
            Return Value.ToString()
        Else
            Return String.Empty
        End If

    End Function

    Private Sub HideComboBox()
        ' Focus goes back to the grid before the combo is hidden so it does not stay on an
        ' invisible control.
        If Combo.Focused Then
            Me.DataGridTableStyle.DataGrid.Focus()
        End If
        Combo.Visible = False
    End Sub

    Private Sub RollBack()
        ' Only the combo text is restored; the data source is not touched.
        Combo.Text = OldVal
    End Sub

    Private Overloads Sub PaintText( _
        ByVal g As Graphics, _
        ByVal Bounds As Rectangle, _
        ByVal Text As String, _
        ByVal AlignToRight As Boolean)

        ' Brushes come from the table style's colours and are disposed once drawing is done.
        Dim BackBrush As Brush = New SolidBrush( _
            Me.DataGridTableStyle.BackColor)

        Dim ForeBrush As Brush = New SolidBrush( _
            Me.DataGridTableStyle.ForeColor)

        PaintText(g, Bounds, Text, BackBrush, ForeBrush, AlignToRight)
        BackBrush.Dispose()
        ForeBrush.Dispose()
    End Sub

    Private Overloads Sub PaintText( _
        ByVal g As Graphics, _
        ByVal TextBounds As Rectangle, _
        ByVal Text As String, _
        ByVal BackBrush As Brush, _
        ByVal ForeBrush As Brush, _
        ByVal AlignToRight As Boolean)

        Dim LayoutRectangle As Rectangle = TextBounds
        Dim r As RectangleF = LayoutRectangle
        Dim format As StringFormat = New StringFormat()

        ' AlignToRight sets the right-to-left flag; the Or below keeps it when adding NoWrap.
        If AlignToRight Then
            format.FormatFlags = StringFormatFlags.DirectionRightToLeft
        End If

        Select Case Me.Alignment

            Case HorizontalAlignment.Left
                format.Alignment = StringAlignment.Near

            Case HorizontalAlignment.Right
                format.Alignment = StringAlignment.Far

            Case HorizontalAlignment.Center
                format.Alignment = StringAlignment.Center

        End Select

        ' NoWrap keeps the text on one line, clipped to the cell.
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
        ' The whole cell is filled, then the text is drawn yMargin lower in a correspondingly
        ' shorter rectangle.
        g.FillRectangle(BackBrush, LayoutRectangle)
        LayoutRectangle.Offset(0, yMargin)
        LayoutRectangle.Height -= yMargin
        r = LayoutRectangle
        g.DrawString(Text, Me.DataGridTableStyle.DataGrid.Font, ForeBrush, r, format)
        format.Dispose()
    End Sub

End Class
