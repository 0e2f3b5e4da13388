' Holds an exception and the assembly it relates to, and turns them into log text. The constructor
' records the time, the thread name and the app-domain name, so these describe the moment the
' descriptor was built. FormatException builds the exception chain, innermost exception first, and
' can append EnhancedStackTrace. EnhancedStackTrace passes each frame of the exception's stack
' trace to FormatStackFrame. SystemInformation adds lines for date, machine, user, thread and
' domain. Caption and Message are plain stored values that nothing in this class reads.
Option Explicit On
Option Infer Off
Option Strict On
Option Compare Binary
Imports System.Reflection
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Logging
<ComVisible(False)>
Public Class ErrorDescriptor

    Private _dateTime As DateTime
    Private _exception As Exception
    Private _assembly As [Assembly]
    Private _threadName As String
    Private _domainName As String
    Private _caption As String
    Private _message As String


    ''' <summary>
    ''' Both arguments are required. The thread name is Nothing for a thread that was never named.
    ''' </summary>
    Public Sub New(ByVal objException As Exception, ByVal objAssembly As [Assembly])


        If objException Is Nothing Then Throw New ArgumentNullException("objException", "objException cannot be null")
        If objAssembly Is Nothing Then Throw New ArgumentNullException("objAssembly", "objAssembly cannot be null")

        _exception = objException
        _assembly = objAssembly
        _dateTime = Now

        _threadName = Threading.Thread.CurrentThread.Name

        _domainName = AppDomain.CurrentDomain.FriendlyName

    End Sub


    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal Value As String)
            _caption = Value
        End Set

    End Property

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal Value As String)
            _message = Value

        End Set
    End Property

    Public ReadOnly Property AssemblyFileTime() As Date
        Get
            ' Read from the assembly file on disk at each access, not when the descriptor is
            ' constructed.
            Return System.IO.File.GetLastWriteTime(_assembly.Location)
        End Get
    End Property

    Public ReadOnly Property [Date]() As DateTime
        Get
            Return _dateTime
        End Get
    End Property


    Public ReadOnly Property Exception() As Exception
        Get
            Return _exception
        End Get
    End Property

    Private Function FormatStackFrame(ByVal frame As StackFrame) As String
        Dim sb As New StringBuilder()

        Dim method As MemberInfo = frame.GetMethod()

        sb.Append(method.DeclaringType.Namespace)

        sb.Append("."c)

        sb.Append(method.DeclaringType.Name)

        sb.Append("."c)

        sb.Append(method.Name)


        Dim parameterInfos As ParameterInfo() = frame.GetMethod().GetParameters()

        sb.Append("("c)

        Dim num As Integer = 0
        For Each paramInfo As ParameterInfo In parameterInfos
            num += 1
            ' Puts a separator before every parameter except the first, so an empty list gives
            ' "()".
            If num > 1 Then sb.Append(", ")
            sb.Append(paramInfo.Name)
            sb.Append(" ")


            ' Uses the short type name, such as Int32, without its namespace.
            sb.Append(paramInfo.ParameterType.Name)
        Next

        sb.Append(")"c)

        sb.Append(Environment.NewLine)


        sb.Append("  ")
        ' Without source-file information, the line shows the assembly's file name and the native
        ' offset, padded to five digits.
        If frame.GetFileName() Is Nothing OrElse frame.GetFileName().Length = 0 Then
            sb.Append(Path.GetFileName(_assembly.CodeBase))
            sb.Append(": N ")
            sb.Append(String.Format("{0:00000}", frame.GetNativeOffset()))

        Else
            sb.Append(Path.GetFileName(frame.GetFileName()))

            sb.Append(": line ")
            sb.Append(String.Format("{0:0000}", frame.GetFileLineNumber()))

            sb.Append(", col ")

            sb.Append(String.Format("{0:00}", frame.GetFileColumnNumber()))

            ' The IL offset is added only when the runtime knows it.
            If frame.GetILOffset() <> StackFrame.OFFSET_UNKNOWN Then
                sb.Append(", IL ")
                sb.Append(String.Format("{0:0000}", frame.GetILOffset()))
            End If
        End If

        sb.Append(Environment.NewLine)


        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The enhanced stack trace, when asked for, comes after the whole exception chain.
    ''' </summary>
    Public Function FormatException(ByVal blnEnhancedStackTrace As Boolean) As String
        Dim sb As New StringBuilder()

        sb.Append(FormatExceptionInstance(_exception))

        If blnEnhancedStackTrace Then
            sb.Append(Me.EnhancedStackTrace)
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Recurses into InnerException before describing this exception, so the deepest exception is
    ''' printed first. For A wrapping B, the output is "InnerException:", then B's lines, then the
    ''' end marker, then A's lines.
    ''' </summary>
    Private Function FormatExceptionInstance(ByVal objException As Exception) As String
        Dim sb As New StringBuilder()

        If objException.InnerException IsNot Nothing Then
            sb.Append("InnerException: ")
            sb.Append(Environment.NewLine)
            sb.Append(Me.FormatExceptionInstance(objException.InnerException))
            sb.Append("end of inner exception stack trace ")
            sb.Append(Environment.NewLine)
        End If

        Dim exceptionType As Type = objException.GetType()

        If exceptionType IsNot Nothing Then
            sb.Append("Exception: ")
            sb.Append(exceptionType.FullName)
            sb.Append(Environment.NewLine)
        End If

        ' The Message, TargetSite and Module lines are each left out when their value is empty.
        ' TargetSite can be Nothing, for example for an exception that was created but never
        ' thrown.
        If Not String.IsNullOrEmpty(objException.Message) Then
            sb.Append("Message: ")
            sb.Append(objException.Message)
            sb.Append(Environment.NewLine)
        End If

        Dim targetSite As MethodBase = objException.TargetSite

        If targetSite IsNot Nothing Then
            If Not String.IsNullOrEmpty(targetSite.Name) Then
                sb.Append("TargetSite: ")
                sb.Append(targetSite.Name)
                sb.Append(Environment.NewLine)
            End If

            If targetSite.Module IsNot Nothing AndAlso Not String.IsNullOrEmpty(targetSite.Module.Name) Then
                sb.Append("Module: ")
                sb.Append(targetSite.Module.Name)
                sb.Append(Environment.NewLine)
            End If
        End If

        Return sb.ToString()
    End Function

    Public ReadOnly Property EnhancedStackTrace() As String
        Get
            ' Passing True asks for file, line and column data, which is filled only where debug
            ' symbols are found. The trace covers only the frames between the throw and the catch.
            Dim trace As New StackTrace(_exception, True)

            Dim sb As New StringBuilder("Enhanced Stack Trace:")

            sb.Append(Environment.NewLine)

            For i As Integer = 0 To trace.FrameCount - 1

                Dim frame As StackFrame = trace.GetFrame(i)

                sb.Append(Me.FormatStackFrame(frame))
            Next

            Return sb.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Each entry sits on its own line, and the App Domain line has no trailing newline. The Date
    ''' line shows the time captured in the constructor, not the time of this call.
    ''' </summary>
    Public ReadOnly Property SystemInformation() As String
        Get
            Dim info As New StringBuilder()
            info = New StringBuilder("Date: ")
            info.Append(DateTimeUtility.DateToUniversalStringFormat(_dateTime))
            info.Append(Environment.NewLine)
            info.Append("Machine Name: ")
            info.Append(Environment.MachineName)
            info.Append(Environment.NewLine)
            info.Append("UserName: ")
            info.Append(SystemManagement.UserIdentity)
            info.Append(Environment.NewLine)
            info.Append("Thread Name: ")
            info.Append(_threadName)
            info.Append(Environment.NewLine)
            info.Append("App Domain: ")
            info.Append(_domainName)
            Return info.ToString()

        End Get


    End Property
End Class
End Namespace
