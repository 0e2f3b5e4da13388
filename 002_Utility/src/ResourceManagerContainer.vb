' Holds one shared ResourceManager that reads file-based resources for a single language, and
' re-applies localized resources to a form or control tree. Instance creates that one object on
' first use, under a lock. Initialize builds the manager and stores the language code in a shared
' field. RefreshControlsLanguage reads that field to build the culture for every object it visits,
' so Initialize has to run before any refresh. The refresh walks ToolStrip items, ListView columns
' and child controls recursively, and passes one ComponentResourceManager down through the whole
' tree.
Imports System.Resources
Imports System.Globalization
Imports System.ComponentModel

Public Class ResourceManagerContainer

    Private Shared _instance As ResourceManagerContainer
    Private Shared _languageCode As String
    Private Shared syncRoot As New Object 'Necessario per creare il lock dei thread

    Public Shared ReadOnly Property Instance() As ResourceManagerContainer
        Get
            ' The lock makes the null check and the creation one step, so two threads asking at
            ' the same time still share a single instance.
            SyncLock (syncRoot)
                If (_instance Is Nothing) Then
                    _instance = New ResourceManagerContainer()
                End If
                Return _instance
            End SyncLock
        End Get
    End Property

    Private _resourcer As ResourceManager
    Public ReadOnly Property Resourcer() As ResourceManager
        Get
            Return _resourcer
        End Get
    End Property

    Public Sub Initialize(ByVal strLanguageCode As String)
        ' The resource files are searched by base name in the Components folder beside the
        ' executable; for example, code "en" gives base name "resources.en". Passing Nothing
        ' selects the default ResourceSet type.
        _resourcer = ResourceManager.CreateFileBasedResourceManager("resources." & strLanguageCode, Application.StartupPath & "\Components",
                                                                   Nothing)
        _languageCode = strLanguageCode
    End Sub

    ' Metodo che effettua il reload delle risorse di una specificata Window o UserControl direttamente identificato dal suo oggetto Control
    Public Shared Sub RefreshControlsLanguage(ByVal objControl As Object, ByVal objType As Type, Optional ByVal objResources As ComponentResourceManager = Nothing)
        ' Each recursive call has its own Try, so a failure on one child is logged and its
        ' siblings are still processed. This includes a language code left at Nothing because
        ' Initialize never ran, which makes the CultureInfo constructor throw.
        Try
            ' Verifica la presenza del ResourceManager
            If objResources Is Nothing Then objResources = New ComponentResourceManager(objType)
            ' Traduce la risorsa corrente (la Window/UserControl in questo caso)
            objResources.ApplyResources(objControl, objControl.Name, New CultureInfo(_languageCode))

            'Traduce tutte le risorse del controllo corrente
            If TypeOf objControl Is ToolStrip Then
                ' Classes derived from ToolStrip, such as MenuStrip and StatusStrip, also enter
                ' this loop.
                For Each menuitem As ToolStripItem In DirectCast(objControl, ToolStrip).Items
                    ' Separators are never translated.
                    If menuitem.GetType() Is GetType(ToolStripSeparator) Then Continue For
                    ' The same resource manager is passed down, so each item is looked up in the
                    ' form's resources using the item's Name as the key prefix.
                    RefreshControlsLanguage(menuitem, GetType(ToolStripItem), objResources)
                Next
            End If
            'Per ogni colonna di un ListView, applica il language code delle colonne
            If objControl.GetType() Is GetType(ListView) Then
                For i = 0 To DirectCast(objControl, ListView).Columns.Count - 1
                    ' ApplyResources finds keys by the object's Name, so the columns of these two
                    ' list views get fixed names before they are translated. For example, column 2
                    ' of lvwRecenti becomes Column_Date. Columns past the listed indexes, and
                    ' columns of any other ListView, keep the names they already have.
                    If DirectCast(objControl, ListView).Name = "lvwRecenti" Then
                        Select Case i
                            Case 0
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_Description"
                            Case 1
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_FileNameWithoutExtension"
                            Case 2
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_Date"
                            Case 3
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_Time"
                        End Select
                    ElseIf DirectCast(objControl, ListView).Name = "lvwRubrica" Then
                        Select Case i
                            Case 0
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_Surname"
                            Case 1
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_Name"
                            Case 2
                                DirectCast(objControl, ListView).Columns(i).Name = "Column_RagioneSociale"
                        End Select

                    End If

                    RefreshControlsLanguage(DirectCast(objControl, ListView).Columns(i), GetType(ColumnHeader), objResources)
                Next
            End If
            'E poi per ogni controllo child
            If Not objControl.GetType().BaseType Is GetType(ToolStripItem) And Not objControl.GetType().BaseType Is GetType(ToolStripControlHost) _
                And Not objControl.GetType() Is GetType(ColumnHeader) Then

                For Each item As Control In objControl.Controls
                    RefreshControlsLanguage(item, GetType(Control), objResources)
                Next
        End If
        Catch ex As Exception
            WriteToLogFile(ex)
        End Try
    End Sub
End Class
