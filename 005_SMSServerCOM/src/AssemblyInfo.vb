#Region "Imports"

Imports System.Reflection
Imports System.Runtime.InteropServices
#End Region ' Imports

' The tests reach Module_GSM, which is Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("BackEnd.Tests")>

Public Module AssemblyInfo
#Region "Properties"
#Region "Assembly"
  Public ReadOnly Property Title() As String
    Get
      Dim strTitle As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim aryAttributes As Object = a.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)
        If Not (aryAttributes Is Nothing) And (aryAttributes.Length > 0) Then
          strTitle = CType(aryAttributes(0), AssemblyTitleAttribute).Title
        End If
      End If

      Return strTitle
    End Get
  End Property ' Title

  Public ReadOnly Property Description()
    Get
      Dim strDescription As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim aryAttributes As Object = a.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), False)
        If Not (aryAttributes Is Nothing) And (aryAttributes.Length > 0) Then
          strDescription = CType(aryAttributes(0), AssemblyDescriptionAttribute).Description
        End If
      End If

      Return strDescription
    End Get
  End Property ' Description

  Public ReadOnly Property Company()
    Get
      Dim strCompany As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim o As Object = a.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)
        If Not (o Is Nothing) And (o.Length > 0) Then
          strCompany = CType(o(0), AssemblyCompanyAttribute).Company
        End If
      End If

      Return strCompany
    End Get
  End Property ' Company

  Public ReadOnly Property Product()
    Get
      Dim strProduct As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim o As Object = a.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
        If Not (o Is Nothing) And (o.Length > 0) Then
          strProduct = CType(o(0), AssemblyProductAttribute).Product
        End If
      End If

      Return strProduct
    End Get
  End Property ' Product

  Public ReadOnly Property Copyright()
    Get
      Dim strCopyright As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim o As Object = a.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
        If Not (o Is Nothing) And (o.Length > 0) Then
          strCopyright = CType(o(0), AssemblyCopyrightAttribute).Copyright
        End If
      End If

      Return strCopyright
    End Get
  End Property ' Copyright

  Public ReadOnly Property Trademark()
    Get
      Dim strTrademark As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim o As Object = a.GetCustomAttributes(GetType(AssemblyTrademarkAttribute), False)
        If Not (o Is Nothing) And (o.Length > 0) Then
          strTrademark = CType(o(0), AssemblyTrademarkAttribute).Trademark
        End If
      End If

      Return strTrademark
    End Get
  End Property ' Trademark

  Public ReadOnly Property AssemblyVersion()
    Get
      Dim a As Assembly = Assembly.GetExecutingAssembly
      Dim an As AssemblyName = a.GetName
      Dim v As Version = an.Version

      Return v.ToString
    End Get
  End Property ' AssemblyVersion

  Public ReadOnly Property FileVersion()
    Get
      Dim a As Assembly = Assembly.GetExecutingAssembly()
      Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(a.Location)

      Return fvi.FileVersion
    End Get
  End Property ' FileVersion

  Public ReadOnly Property Guid()
    Get
      Dim strGuid As String = String.Empty
      Dim a As Assembly = Assembly.GetExecutingAssembly

      If Not a Is Nothing Then
        Dim aryAttributes As Object = a.GetCustomAttributes(GetType(GuidAttribute), False)
        If Not (aryAttributes Is Nothing) And (aryAttributes.Length > 0) Then
          strGuid = CType(aryAttributes(0), GuidAttribute).Value
        End If
      End If

      Return strGuid
    End Get
  End Property ' Guid

  Public ReadOnly Property FileName()
    Get
      Dim a As Assembly = Assembly.GetExecutingAssembly()
      Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(a.Location)

      Return fvi.OriginalFilename
    End Get
  End Property ' FileName

  Public ReadOnly Property FilePath()
    Get
      Dim a As Assembly = Assembly.GetExecutingAssembly()
      Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(a.Location)

      Return fvi.FileName
    End Get
  End Property ' FilePath

#End Region ' Assembly
#End Region ' Properties

End Module ' AssemblyInfo
