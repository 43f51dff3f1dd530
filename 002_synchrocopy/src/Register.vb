''' <summary>
''' The program's licence check. A registration is five fields (name, e-mail, date, days limit,
''' key) stored through RegistryAccess under the current user or all users (b_local); the key is H
''' over the other four fields and sAppli. Texts for s_Error codes are in the error_reg resources.
''' </summary>
Public Class Register

    Public Shared s_registered As String = "Please register!"
    Public Shared s_email As String = String.Empty
    Public Shared s_date As String = String.Empty
    ''' <summary>
    ''' Days the licence runs from s_date; "0" means no time limit.
    ''' </summary>
    Public Shared s_limit As String = "0"
    Public Shared s_Error As String = String.Empty
    ''' <summary>
    ''' What %1 in the text of s_Error names.
    ''' </summary>
    Public Shared s_param As String = String.Empty
    Public Shared sAppli As String = String.Empty
    Public Shared s_CurrentVersion As String = String.Empty
    Public Shared b_local As Boolean = True
    Public Shared b_dummy As Boolean = False
    Public Shared b_debug As Boolean = False
    ''' <summary>
    ''' The pasted code cut by frmRegister: name, e-mail, date, days limit, key.
    ''' </summary>
    Public Shared ArrayReg() As String

    Private Shared ReadOnly s_Fields() As String = {"name", "email", "date", "limit", "key"}

    ''' <summary>
    ''' Reads the stored registration. Nothing stored leaves the program unregistered without an
    ''' error; a wrong key or a limited licence whose days have run out is refused.
    ''' </summary>
    Public Shared Function CheckReg() As Boolean
        Dim sValues(4) As String
        For i As Integer = 0 To 4
            sValues(i) = RegistryAccess.GetStringRegistryValue(s_Fields(i), String.Empty, b_local)
        Next
        s_registered = "Please register!"
        s_email = String.Empty
        s_date = String.Empty
        s_limit = "0"
        If sValues(0) = String.Empty Then
            Return True
        End If
        If H(sValues(0) & sValues(1) & sValues(2) & sValues(3), sAppli) <> sValues(4) Then
            s_Error = "011"
            s_param = sValues(0)
            Return False
        End If
        If sValues(3) <> "0" AndAlso (Today - Date.Parse(sValues(2))).Days > CInt(sValues(3)) Then
            s_Error = "012"
            Return False
        End If
        s_registered = sValues(0)
        s_email = sValues(1)
        s_date = sValues(2)
        s_limit = sValues(3)
        Return True
    End Function

    ''' <summary>
    ''' Checks the pasted code in ArrayReg, stores it and answers as CheckReg does.
    ''' </summary>
    Public Shared Function SetReg() As Boolean
        If H(ArrayReg(0) & ArrayReg(1) & ArrayReg(2) & ArrayReg(3), sAppli) <> ArrayReg(4) Then
            s_Error = "011"
            s_param = ArrayReg(0)
            Return False
        End If
        If RegistryAccess.HasLocalRegAccessWrite(b_local) = False Then
            s_Error = "013"
            Return False
        End If
        For i As Integer = 0 To 4
            RegistryAccess.SetStringRegistryValue(s_Fields(i), ArrayReg(i), b_local)
        Next
        Return CheckReg()
    End Function

    ''' <summary>
    ''' H of id and today's date text, cut as Form1_Load cuts it.
    ''' </summary>
    Public Shared Function Hacker(ByVal id As String) As String
        Return H(id, DateTime.Today.ToString.Substring(0, 10))
    End Function

End Class
