Imports System.Reflection

''' <summary>
''' Reads the program assembly's attributes for the About box and the registration version.
''' </summary>
Public Class AssemblyInfo

    Private ReadOnly _assembly As [Assembly] = GetType(AssemblyInfo).Assembly

    ''' <summary>
    ''' "major.minor.build.revision", so Substring(0, 3) gives "major.minor" for one-digit parts.
    ''' </summary>
    Public ReadOnly Property Version() As String
        Get
            Return _assembly.GetName().Version.ToString()
        End Get
    End Property

    Public ReadOnly Property CodeBase() As String
        Get
            Return _assembly.CodeBase
        End Get
    End Property

    Public ReadOnly Property Copyright() As String
        Get
            Return CType(Attribute.GetCustomAttribute(_assembly, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute).Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Return CType(Attribute.GetCustomAttribute(_assembly, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute).Company
        End Get
    End Property

    Public ReadOnly Property Product() As String
        Get
            Return CType(Attribute.GetCustomAttribute(_assembly, GetType(AssemblyProductAttribute)), AssemblyProductAttribute).Product
        End Get
    End Property

End Class
