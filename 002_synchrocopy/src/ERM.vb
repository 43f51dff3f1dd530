' Looks up localized text from resources embedded in the assembly, using shared settings that
' every form in the program reads and changes. A caller sets sLang and the resource names, then
' calls getString or getErrorString. Each lookup builds its ResourceManager on first use, with the
' base name "synchrocopy.<resource>_<lang>", and reuses it until a setter clears it.
Imports System.Reflection
Imports System.Resources

Public Class ERM

    Private Shared _RM As System.Resources.ResourceManager
    Private Shared _RM_error As System.Resources.ResourceManager

    Private Shared _sResource As String
    Private Shared _sResource_Error As String
    Private Shared _sLang As String

    Public Shared Property sResource() As String
        Get
            Return _sResource
        End Get
        Set(ByVal Value As String)
            _sResource = Value
            ' Clearing the cached manager makes the next getString rebuild it for the new resource
            ' name.
            _RM = Nothing
        End Set
    End Property
    Public Shared Property sResource_Error() As String
        Get
            Return _sResource_Error
        End Get
        Set(ByVal Value As String)
            _sResource_Error = Value
            _RM_error = Nothing
        End Set
    End Property
    Public Shared Property sLang() As String
        Get
            Return _sLang
        End Get
        Set(ByVal Value As String)
            _sLang = Value
            _RM = Nothing
            ' A language change affects both tables, so both caches are dropped.
            _RM_error = Nothing
        End Set
    End Property


    Public Shared a() As ResourceManager
    Private Shared Sub LoadResources()
        If IsNothing(_RM) = True Then
            Try
                _RM = New ResourceManager("synchrocopy." & sResource & "_" & sLang, GetType(ERM).Assembly)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in resource synchrocopy." & sResource & "_" & sLang)

            End Try
        End If
    End Sub

    Private Shared Sub LoadResourcesError()
        If IsNothing(_RM_error) = True Then
            Try
                _RM_error = New ResourceManager("synchrocopy." & sResource_Error & "_" & sLang, GetType(ERM).Assembly)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in resource synchrocopy." & sResource_Error & "_" & sLang)
            End Try
        End If

    End Sub

    Public Shared Function getString(ByVal strName As String) As String
        LoadResources()
        ' In Visual Basic, a Nothing string compares equal to "", so a missing key and an empty
        ' entry both give "undef".
        If _RM.GetString(strName) = "" Then
            Return "undef"
        Else
            Return _RM.GetString(strName)
        End If
    End Function

    Public Shared Function getErrorString(ByVal strName As String) As String
        LoadResourcesError()
        If _RM_error.GetString(strName) = "" Then
            Return "undef"
        Else
            Return _RM_error.GetString(strName)
        End If
    End Function

End Class
