Imports System.IO
Imports Utility
Imports Xunit

' The windows whose layout and texts come from their .resx files: each is built, its controls lie
' inside their parents' client areas, and it and its buttons and boxes carry texts.
<Collection("IniConfig")>
Public Class FormsTests
    Implements IDisposable

    Private ReadOnly m_strFolder As String = Path.Combine(Path.GetTempPath(), "BackEndForms" & Guid.NewGuid().ToString("N"))

    ' The phonebook and the calendar read the contacts and shifts while they are built.
    Public Sub New()
        TestEnvironment.InstallComponents()
        ResourceManagerContainer.Instance.Initialize("en")
        Directory.CreateDirectory(m_strFolder)
        IniConfig.Instance.DataSourcePath = m_strFolder
        IniConfig.Instance.PathLog = m_strFolder
        IniConfig.Instance.ConnectionRubrica = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IniConfig.Instance.DataSource
        Rubrica.CreateDatabase()
        SchedulerLib.People.Instance.LoadPhoneBookTable()
        SchedulerLib.Calendar.Instance.LoadCalendar()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_strFolder, True)
    End Sub

    Public Shared ReadOnly Property Forms As TheoryData(Of Type)
        Get
            Return New TheoryData(Of Type) From {GetType(FrmError), GetType(SMSServerCOM.AboutDalviTo), GetType(SMSServerCOM.FrmCreatePerson),
                GetType(SMSServerCOM.FrmScheduler), GetType(SMSServerCOM.frmAvailability), GetType(SMSServerCOM.frmCalendar),
                GetType(SMSServerCOM.frmCreateGroup), GetType(SMSServerCOM.frmCreateInterval), GetType(SMSServerCOM.frmMessageLog),
                GetType(SMSServerCOM.frmRubrica), GetType(SMSServerCOM.frmSchedulerMessage), GetType(SMSServerCOM.frmStatus),
                GetType(SMSServerCOM.frmVerbose)}
        End Get
    End Property

    ' The form's own controls; user controls lay out their insides themselves.
    Private Shared Iterator Function OwnControls(ByVal objParent As Control) As IEnumerable(Of Control)
        For Each objChild As Control In objParent.Controls
            Yield objChild
            If TypeOf objChild Is UserControl Then Continue For
            For Each objInner As Control In OwnControls(objChild)
                Yield objInner
            Next
        Next
    End Function

    <Theory, MemberData(NameOf(Forms))>
    Public Sub Form_LaysOutAndLabelsItsControls(ByVal objType As Type)
        Using objForm As Form = CType(Activator.CreateInstance(objType), Form)
            Assert.NotEqual("", objForm.Text)
            For Each objControl As Control In OwnControls(objForm)
                Assert.True(objControl.Parent.ClientRectangle.Contains(objControl.Bounds), objControl.Name & " " & objControl.Bounds.ToString())
                If TypeOf objControl Is ButtonBase OrElse TypeOf objControl Is GroupBox Then Assert.NotEqual("", objControl.Text)
            Next
        End Using
    End Sub
End Class
