''' <summary>
''' Options dialog that shows the owner form's synchronization flags and time-offset settings,
''' tracks whether the user changed any of them, and copies them back only after confirmation. Load
''' reads every value from the frmMain owner into the controls, then clears bDirty. Each change
''' handler sets bDirty. btnClose copies the controls back to the owner and calls WriteDelta, but
''' only if something changed and the user answers Yes. The form must be shown with a frmMain as its
''' Owner, because Load casts Owner and reads its fields at once.
''' </summary>
Public Class frmDisplay
    ''' <summary>
    ''' Dirty flag set by every change handler; Load must reset it at the end, since its own
    ''' assignments to Checked and Value raise those handlers.
    ''' </summary>
    Dim bDirty As Boolean = False

    ''' <summary>
    ''' Set in Load by casting Owner; a non-frmMain owner makes the cast throw, and no owner leaves
    ''' this Nothing so the first field read fails.
    ''' </summary>
    Dim frmOwner As frmMain

    Private Sub frmDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Help file name comes from the language code, e.g. sLang "en" gives synchro_en.chm in the
        ' application folder.
        HelpProvider1.HelpNamespace = App_Path() + "synchro_" + ERM.sLang + ".chm"

        ' ERM keeps the resource section as shared state, so it has to be set before the getString
        ' calls below resolve this form's captions.
        ERM.sResource = "frmDisplay"
        ERM.sResource_Error = "error"


        Me.Text = ERM.getString("sOptions")
        btnEsc.Text = ERM.getString("btnEsc")
        btnClose.Text = ERM.getString("btnClose")
        chkUpdContent.Text = ERM.getString("chkUpdContent")
        chkUpd.Text = ERM.getString("chkUpd")
        chkNew.Text = ERM.getString("chkNew")
        rdbNewCopy.Text = ERM.getString("rdbNewCopy")
        rdbNewNoCopy.Text = ERM.getString("rdbNewNoCopy")
        chkDeleted.Text = ERM.getString("chkDeleted")
        chkIdenticalContent.Text = ERM.getString("chkIdenticalContent")
        chkSystem.Text = ERM.getString("chkSystem")
        chkHidden.Text = ERM.getString("chkHidden")
        chkSubfolder.Text = ERM.getString("chkSubfolder")
        chkOverwrite.Text = ERM.getString("chkOverwrite")
        chkTemp.Text = ERM.getString("chkTemp")
        GroupBox1.Text = ERM.getString("GroupBox1")
        GroupBox2.Text = ERM.getString("GroupBox2")
        GroupBox3.Text = ERM.getString("GroupBox3")
        GroupBox4.Text = ERM.getString("GroupBox4")
        GroupBox5.Text = ERM.getString("GroupBox5")
        lblPrecision.Text = ERM.getString("lblPrecision")
        lblDelta.Text = ERM.getString("lblDelta")
        chkDelToBIN.Text = ERM.getString("chkDelToBIN")

        ' Uses the designer defaults; the CheckedChanged handlers sync these again whenever the
        ' owner's flags below actually change the boxes.
        chkUpdContent.Enabled = chkUpd.Checked
        rdbNewNoCopy.Enabled = chkNew.Checked
        rdbNewCopy.Enabled = chkNew.Checked

        ' Initialize references of the owner form
        frmOwner = CType(Owner, frmMain)


        ' From here on, assignments that differ from the current control state raise the change
        ' handlers, which toggle the dependent controls and set bDirty.
        chk_debug.Checked = frmOwner.bln_debug

        ' check buttons are updated based on flags
        chkUpd.Checked = frmOwner.bln_Upd
        chkUpdContent.Checked = frmOwner.bln_UpdContent
        chkNew.Checked = frmOwner.bln_New
        rdbNewCopy.Checked = frmOwner.bln_NewCopy
        ' Derived from the copy option, so exactly one radio button is checked whatever the owner
        ' holds.
        rdbNewNoCopy.Checked = Not rdbNewCopy.Checked

        chkIdenticalContent.Checked = frmOwner.bln_IdenticalContent

        chkDeleted.Checked = frmOwner.bln_Delete
        chkSystem.Checked = frmOwner.bln_System
        chkHidden.Checked = frmOwner.bln_Hidden
        chkSubfolder.Checked = frmOwner.bln_Subfolder
        chkOverwrite.Checked = frmOwner.bln_Overwrite
        chkTemp.Checked = frmOwner.bln_Temp


        ' initialize delta display values
        cbo_second.Text = frmOwner.s_cbo_second
        ' Setting Text from code does not raise SelectionChangeCommitted, so these two lines do
        ' not touch bDirty.
        cbo_plus.Text = frmOwner.s_cbo_plus
        ' Assigning Value raises ValueChanged, and a value outside the control's Minimum and
        ' Maximum throws ArgumentOutOfRangeException.
        NumericUpDownHH.Value = frmOwner.i_NumericUpDownHH
        NumericUpDownMM.Value = frmOwner.i_NumericUpDownMM

        chkDelToBIN.Checked = frmOwner.bln_del_to_bin
        ' Discards the dirty marks raised by the loading assignments above, so only user edits
        ' count.
        bDirty = False

    End Sub


    Private Sub btnEsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsc.Click

        ' Closes without writing anything back; all edits in the dialog are dropped.
        Me.Close()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click


        ' Unchanged dialog closes silently with no prompt.
        If bDirty Then
            ' Answering No keeps the owner's values as they were and still closes the form below.
            If MsgBox(ERM.getErrorString("014"), vbYesNo + vbInformation, ERM.getErrorString("002")) = MsgBoxResult.Yes Then


                frmOwner.bln_debug = chk_debug.Checked


                ' flags are updated based on check buttons
                frmOwner.bln_Upd = chkUpd.Checked
                frmOwner.bln_del_to_bin = chkDelToBIN.Checked
                frmOwner.bln_UpdContent = chkUpdContent.Checked
                frmOwner.bln_New = chkNew.Checked
                frmOwner.bln_NewCopy = rdbNewCopy.Checked
                frmOwner.bln_IdenticalContent = chkIdenticalContent.Checked
                frmOwner.bln_Delete = chkDeleted.Checked
                frmOwner.bln_System = chkSystem.Checked
                frmOwner.bln_Hidden = chkHidden.Checked
                frmOwner.bln_Subfolder = chkSubfolder.Checked
                frmOwner.bln_Overwrite = chkOverwrite.Checked
                frmOwner.bln_Temp = chkTemp.Checked

                frmOwner.s_cbo_second = cbo_second.Text
                frmOwner.s_cbo_plus = cbo_plus.Text
                frmOwner.i_NumericUpDownHH = NumericUpDownHH.Value
                frmOwner.i_NumericUpDownMM = NumericUpDownMM.Value

                ' Called only after every owner field is updated, so it sees the new offset
                ' values.
                frmOwner.WriteDelta()

            End If

        End If

        ' Reached on every path: unchanged, declined or saved.
        Me.Close()
    End Sub

    Private Sub chkUpd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpd.CheckedChanged
        ' The content option is only editable while updates are selected; its checked state is
        ' kept and saved even when disabled.
        chkUpdContent.Enabled = chkUpd.Checked
        bDirty = True
    End Sub

    ''' <summary>
    ''' Leaving chkUpd after it validates marks the dialog dirty even if its value did not change.
    ''' </summary>
    Private Sub chkUpd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpd.Validated
        bDirty = True
    End Sub

    Private Sub chkNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNew.CheckedChanged
        ' Both choices for new files follow chkNew; the radio buttons keep their state while
        ' disabled.
        rdbNewNoCopy.Enabled = chkNew.Checked
        rdbNewCopy.Enabled = chkNew.Checked
        bDirty = True
    End Sub

    Private Sub chkUpdContent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdContent.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkIdenticalContent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIdenticalContent.CheckedChanged
        bDirty = True
    End Sub

    ''' <summary>
    ''' Switching the radio choice raises this and rdbNewNoCopy's handler, both only setting the
    ''' flag.
    ''' </summary>
    Private Sub rdbNewCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbNewCopy.CheckedChanged
        bDirty = True
    End Sub

    Private Sub rdbNewNoCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbNewNoCopy.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkDeleted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeleted.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkSubfolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubfolder.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystem.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkOverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverwrite.CheckedChanged
        bDirty = True
    End Sub

    ''' <summary>
    ''' Only selections the user commits from the list raise this; text typed into the box does not.
    ''' </summary>
    Private Sub cbo_plus_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_plus.SelectionChangeCommitted
        bDirty = True
    End Sub

    ''' <summary>
    ''' Also raised by the assignment in Load when the owner's hour differs, before bDirty is reset.
    ''' </summary>
    Private Sub NumericUpDownHH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownHH.ValueChanged
        bDirty = True
    End Sub

    Private Sub NumericUpDownMM_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownMM.ValueChanged
        bDirty = True
    End Sub

    Private Sub cbo_second_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_second.SelectionChangeCommitted
        bDirty = True
    End Sub

    ''' <summary>
    ''' Mark-dirty handlers from here down have no other side effect; the values are read only in
    ''' btnClose_Click.
    ''' </summary>
    Private Sub chkDelToBIN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelToBIN.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkTemp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTemp.CheckedChanged
        bDirty = True
    End Sub

    ''' <summary>
    ''' The debug box is saved to the owner like the other flags.
    ''' </summary>
    Private Sub chk_debug_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_debug.CheckedChanged
        bDirty = True
    End Sub

    Private Sub chkHidden_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHidden.CheckedChanged
        bDirty = True
    End Sub

End Class
