' Shows an About window whose labels are filled with localized strings from ERM, details from
' AssemblyInfo and registration data from Register. The load handler must set the ERM resource
' names before it looks up any string. When the form is disposed, it opens the frmEULA dialog
' modally. A link label opens the per-user application data folder for Synchrocopy, and errors
' during loading or link launching appear in an error message box.
Imports System.Reflection
Partial Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Disposal leads straight into the modal EULA dialog, which blocks until the user dismisses
    ''' it.
    ''' </summary>
    Private Sub frmAbout_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Dim EULA As frmEULA = New frmEULA
        EULA.ShowDialog()
    End Sub
    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The getString results depend on these two settings, so they must be assigned before any
        ' lookup below.
        ERM.sResource = "frmAbout"
        ERM.sResource_Error = "error"
        Dim wintitle As String = ERM.getString("frmAbout")
        Me.lbl005.Text = ERM.getString("lbl005")
        Me.lbl001.Text = ERM.getString("lbl001")
        Me.lbl002.Text = ERM.getString("lbl002")
        Me.lbl004.Text = ERM.getString("lbl004")
        Me.lbl006.Text = ERM.getString("lbl006")
        Me.lbl007.Text = ERM.getString("lbl007")
        Me.lbl009.Text = ERM.getString("lbl009")
        Me.lbl010.Text = ERM.getString("lbl010")
        Me.lbl011.Text = ERM.getString("lbl011")
        Me.lbl012.Text = ERM.getString("lbl012")

        Try
            ' Owner is read here, so a form shown without an owner throws into the Catch. The
            ' title is replaced again a few lines later.
            Me.Text = wintitle & " " & Owner.Text
            ' Display all the title information.
            Dim ai As New AssemblyInfo()

            Me.Text = ERM.getString("frmAbout")

            lblVersion.Text = lbl005.Text + String.Format(" {0}", ai.Version)
            lblCopyright.Text = ai.Copyright
            lblDescription.Text = ERM.getString("AssemblyDescription")
            lblCodebase.Text = ai.CodeBase.Replace("file:///", "")
            lblCompany.Text = ai.Company
            lblProduct.Text = ai.Product
            lblReg.Text = Register.s_registered & vbCrLf & Register.s_email & vbCrLf & Register.s_date

            Dim lLimit As Integer
            ' s_limit must parse as an integer; any other text throws into the Catch.
            lLimit = Integer.Parse(Register.s_limit)
            If lLimit <> 0 Then
                If Register.s_date = "" Then
                    lblDaysLeft.Text = ""
                Else
                    Dim dtExp As TimeSpan
                    ' With a limit of 30 and a registration date 10 days ago, this shows "20 days
                    ' left". The count goes negative once the limit has passed.
                    dtExp = Today - Date.Parse(Register.s_date)
                    Dim LiCense As Integer
                    LiCense = lLimit - dtExp.Days
                    lblDaysLeft.Text = LiCense.ToString & " days left"
                End If
            Else
                ' A zero limit shows a version label instead. For example, version "2.5.1" gives
                ' the first two characters "2." plus "X", which is "2.X".
                lblDaysLeft.Text = lbl005.Text + " " + ai.Version.Substring(0, 2) + "X"
            End If
            If Register.b_local Then
                lblAvailable.Text = ERM.getString("sCurrent")
            Else
                lblAvailable.Text = ERM.getString("sAll")
            End If
            LinkLabel1.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Synchrocopy\"
            ' The whole text becomes one link that carries the folder path as its LinkData, which
            ' the click handler reads back.
            LinkLabel1.Links.Add(0, LinkLabel1.Text.Length, LinkLabel1.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim strLink As String = CStr(e.Link.LinkData)
        ' In VB this comparison also matches an empty string, so both empty and Nothing link data
        ' show a message instead of starting a process.
        If Nothing = strLink Then
            MessageBox.Show("Item clicked: " & strLink)
        Else
            Try
                System.Diagnostics.Process.Start(strLink)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens the shareware EULA page with the system's default handler and reports any launch
    ''' failure in an error box.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.vendor-site.example/computer/eula_shareware.html")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
