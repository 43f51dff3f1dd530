' Lets the user view and edit a list of file extensions and their descriptions, loaded from
' ext.xml in the user's application-data Synchrocopy folder and shaped by the ext.xsd schema next
' to the application. On load, the extension table is shown in a grid through its default view,
' sorted by Ext, with two column styles whose widths scale from a measured character width. The
' table's RowChanged and RowDeleted events set a dirty flag. btnClose asks for confirmation when
' that flag is set and then writes the XML back, while btnEsc closes without saving.
Imports System.ComponentModel

Public Class frmExt

#Region "Dim"

    Private WithEvents dt_IniFile_ext As DataTable
    Private mySortedView As DataView
    Private dsIni_ext As DataSet
    Private bDirty As Boolean = False
    ''' <summary>
    ''' The trailing backslash lets file names such as ext.xml be appended directly.
    ''' </summary>
    Private sPathUserSetting As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"

#End Region

    Private Sub frmExt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' initialisation de l'aide
        Me.HelpProvider1.HelpNamespace = bas_public.App_Path() & "synchro_" & ERM.sLang & ".chm"

        ' traduction
        ERM.sResource = "frmExt"
        ERM.sResource_Error = "error"
        Me.Text = ERM.getString("sExtensions")

        Me.btnEsc.Text = ERM.getString("btnEsc")
        Me.btnClose.Text = ERM.getString("btnClose")


        dsIni_ext = New DataSet
        ' The schema is read before the data, so ext.xml is loaded into the tables and column
        ' types that ext.xsd defines.
        dsIni_ext.ReadXmlSchema(bas_public.App_Path() & "ext.xsd")
        dsIni_ext.EnforceConstraints = True
        dsIni_ext.ReadXml(sPathUserSetting & "ext.xml")

        ' Assigning the WithEvents field attaches the RowChanged and RowDeleted handlers below to
        ' this table.
        dt_IniFile_ext = dsIni_ext.Tables("extension")

        mySortedView = dt_IniFile_ext.DefaultView
        ' The grid binds to this sorted view, so rows appear ordered by extension while edits
        ' still go to the rows of dsIni_ext.
        mySortedView.Sort = "Ext"

        Me.DataGrid1.CaptionText = ""
        Me.DataGrid1.DataSource = mySortedView

        Dim boxstylemain As DataGridTableStyle
        Dim cmstyleItemName As DataGridColumnStyle
        Dim cmstyleItemType As DataGridColumnStyle
        Dim h As Integer
        Dim mytext As SizeF
        Using g As Graphics = Graphics.FromHwnd(Me.Handle)
            mytext = g.MeasureString(Me.Text = "ABCDEFGHIJKLMNOPQRSTUVWXYZ", Me.Font)
        End Using
        ' h is the measured width divided by 26 and rounded by CInt; for example, a width of 260
        ' gives h = 10, so the columns below are 300 and 2780 wide.
        h = CInt(mytext.Width / 26)
        Dim myCurrencyManager As CurrencyManager = Me.BindingContext(dsIni_ext, "extension")
        boxstylemain = New DataGridTableStyle
        ' The style only applies if MappingName matches the bound table name "extension".
        boxstylemain.MappingName = "extension"

        Dim myDescriptors As PropertyDescriptorCollection
        myDescriptors = myCurrencyManager.GetItemProperties

        cmstyleItemType = New DataGridTextBoxColumn(myDescriptors.Item("Ext"))
        boxstylemain.GridColumnStyles.Add(cmstyleItemType)
        boxstylemain.GridColumnStyles(0).MappingName = "Ext"
        boxstylemain.GridColumnStyles(0).HeaderText = "Ext"
        boxstylemain.GridColumnStyles(0).Alignment = HorizontalAlignment.Left
        boxstylemain.GridColumnStyles(0).Width = h * 30
        boxstylemain.GridColumnStyles(0).NullText = String.Empty

        myDescriptors = myCurrencyManager.GetItemProperties
        cmstyleItemName = New DataGridTextBoxColumn(myDescriptors.Item("Description"))
        boxstylemain.GridColumnStyles.Add(cmstyleItemName)
        boxstylemain.GridColumnStyles(1).MappingName = "Description"
        boxstylemain.GridColumnStyles(1).HeaderText = ERM.getString("sDescription")
        boxstylemain.GridColumnStyles(1).Alignment = HorizontalAlignment.Left
        boxstylemain.GridColumnStyles(1).Width = h * 278
        boxstylemain.GridColumnStyles(1).NullText = String.Empty

        ' Clearing first leaves this as the only style mapped to "extension".
        Me.DataGrid1.TableStyles.Clear()
        Me.DataGrid1.TableStyles.Add(boxstylemain)

        ' The flag starts false, so only edits made after the grid is shown count as unsaved
        ' changes.
        bDirty = False

    End Sub

#Region "EnterEdit"
    Private Sub dt_IniFile_ext_RowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles dt_IniFile_ext.RowChanged
        bDirty = True
    End Sub

    Private Sub dt_IniFile_ext_RowDeleted(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles dt_IniFile_ext.RowDeleted
        bDirty = True
    End Sub

    ''' <summary>
    ''' Closes without writing, so any edits held in dsIni_ext are dropped with the form.
    ''' </summary>
    Private Sub btnEsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsc.Click
        Me.Close()
    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        If bDirty Then
            ' Answering No closes the form without writing ext.xml. Answering Yes commits pending
            ' changes, which removes deleted rows, and then saves every current row.
            If MsgBox(ERM.getErrorString("014"), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, ERM.getErrorString("002")) = MsgBoxResult.Yes Then
                dsIni_ext.AcceptChanges()
                dsIni_ext.WriteXml(sPathUserSetting & "ext.xml")
            End If

        End If
        Me.Close()
    End Sub
#End Region

End Class
