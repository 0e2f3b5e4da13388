'---------------------------------------------------------------------------------------
' Module: Utility
' Date: 10/21/06
' Description: Shared DLL 
'---------------------------------------------------------------------------------------
Imports System.Data.SqlTypes
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Threading

'---------------------------------------------------------------------------------------
' Module    : COMPort
' DateTime  : 22/02/2007 14:13
' Purpose   : Communications port
'---------------------------------------------------------------------------------------
Public Class COMPort
	''' <summary>
	''' Every property and method of COMPort reads or writes this one SerialPort, so settings made
	''' through the properties apply to the next Open and to any reads and writes after it.
	''' </summary>
	Private oPort As IO.Ports.SerialPort = New IO.Ports.SerialPort()
	''' <summary>
	''' Holds the last name given to the PortName setter, whether or not a matching port was found.
	''' PortExists compares each system port name against it.
	''' </summary>
	Private strPortName As String

	Public Property BaudRate() As Integer
		Get
			Return oPort.BaudRate
		End Get
		Set(ByVal Value As Integer)
			oPort.BaudRate = Value
		End Set
	End Property

	Public Property Handshake() As IO.Ports.Handshake
		Get
			Return oPort.Handshake
		End Get
		Set(ByVal Value As IO.Ports.Handshake)
			oPort.Handshake = Value
		End Set
	End Property

	Public Property DataBits() As Integer
		Get
			Return oPort.DataBits
		End Get
		Set(ByVal Value As Integer)
			oPort.DataBits = Value
		End Set
	End Property

	''' <summary>
	''' Passes the integer straight through as the StopBits enum value. For example, 1 maps to One,
	''' 2 to Two and 3 to OnePointFive, and 0 maps to None.
	''' </summary>
	Public Property StopBits() As Integer
		Get
			Return CType(oPort.StopBits, Integer)
		End Get
		Set(ByVal Value As Integer)
			oPort.StopBits = CType(Value, System.IO.Ports.StopBits)
		End Set
	End Property

	Public Property Parity() As IO.Ports.Parity
		Get
			Return oPort.Parity
		End Get
		Set(ByVal Value As IO.Ports.Parity)
			oPort.Parity = Value
		End Set
	End Property

	''' <summary>
	''' In VB, CType(True, Integer) is -1 and False is 0, so the getter returns -1 or 0. The setter
	''' treats any nonzero value as True.
	''' </summary>
	Public Property RtsEnable() As Integer
		Get
			Return CType(oPort.RtsEnable, Integer)
		End Get
		Set(ByVal Value As Integer)
			oPort.RtsEnable = CType(Value, Boolean)
		End Set
	End Property

	''' <summary>
	''' Uses the same Integer/Boolean mapping as RtsEnable: the getter returns -1 or 0, and any
	''' nonzero value sets DTR on.
	''' </summary>
	Public Property DTREnable() As Integer
		Get
			Return CType(oPort.DtrEnable, Integer)
		End Get
		Set(ByVal Value As Integer)
			oPort.DtrEnable = CType(Value, Boolean)
		End Set
	End Property

	Public ReadOnly Property IsOpen() As Boolean
		Get
			Return oPort.IsOpen
		End Get
	End Property

	Public Sub Open()
		' SerialPort.Open throws if the port is already open, so this check lets callers call Open
		' more than once.
		If Not oPort.IsOpen Then
			oPort.Open()
		End If
	End Sub

	''' <summary>
	''' The getter reports the name the SerialPort actually uses, which can differ from the last
	''' value set if that name was not found.
	''' </summary>
	Public Property PortName() As String
		Get
			Return oPort.PortName
		End Get
		Set(ByVal Value As String)
			strPortName = Value
			' Array.Exists calls PortExists on each name from GetPortNames. The SerialPort's name
			' changes only when one of them equals the requested name. Otherwise the previous port
			' name stays, with no error.
			If Array.Exists(IO.Ports.SerialPort.GetPortNames, AddressOf PortExists) Then
				oPort.PortName = Value
			End If
		End Set
	End Property

	Private Function PortExists(ByVal str As String) As Boolean
		Select Case str
			Case strPortName
				' Side effect during the search: if the SerialPort has no name yet, it gets the
				' requested one as soon as a match is found.
				If oPort.PortName = String.Empty Then oPort.PortName = strPortName
				Return True
			Case Else
				Return False
		End Select

	End Function

	Public Property ReadTimeout() As Integer
		Get
			Return oPort.ReadTimeout
		End Get
		Set(ByVal Value As Integer)
			oPort.ReadTimeout = Value
		End Set
	End Property


	Public Property WriteTimeout() As Integer
		Get
			Return oPort.WriteTimeout
		End Get
		Set(ByVal Value As Integer)
			oPort.WriteTimeout = Value
		End Set
	End Property

	Public Function ReadLine() As String
		' Blocks until a newline arrives or ReadTimeout runs out, in which case SerialPort throws
		' a TimeoutException.
		Return oPort.ReadLine
	End Function

	Public Sub WriteLine(ByVal text As String)
		oPort.WriteLine(text)
	End Sub

	Public Function ReadByte() As Integer
		Return oPort.ReadByte
	End Function

	Public Function ReadExisting() As String
		Return oPort.ReadExisting
	End Function

	Public Sub Write(ByVal text As String)
		oPort.Write(text)
	End Sub

	''' <summary>
	''' Closes the port directly and disposes of nothing else, so the same COMPort object can be
	''' opened again later.
	''' </summary>
	Public Sub AsyncClose()
		oPort.Close()
	End Sub
End Class

'---------------------------------------------------------------------------------------
' Module    : Constants
' DateTime  : 11/21/2007 11:22
' Purpose   : Contiene le costanti condivise tra le varie applicazioni
'---------------------------------------------------------------------------------------
<ComVisible(False)> _
Public Module [Constants]
	''' <summary>
	''' Fixed names of the tables, forms and files the applications use. bDemo is a compile-time
	''' switch set to False.
	''' </summary>
	Public Const cstrPCConfigFileName As String = "SmsServer.ini"
	Public Const cstrCalendarTable As String = "calendar"
	Public Const cstrGroupsTable As String = "groups"
	Public Const cstrPeopleTable As String = "people"
	Public Const cstrPasswordTable As String = "Password"
	Public Const cstrGroupMembersTable As String = "members"
	Public Const cstrCategoriesTable As String = "categories"
	Public Const cstrFormNewContact As String = "NewContact"
	Public Const cstrFormNewGroup As String = "NewGroup"
	Public Const cstrPhoneName As String = "Phonebook"
	Public Const cstrClusterTable As String = "cluster"
	Public Const cstrSMSTable As String = "SmsCounters"
	Public Const cstrEmailTable As String = "EmailCounters"
	Public Const cstrMessageLog As String = "MessageLog.csv"
	Public Const cstrAckLog As String = "AckLog.csv"
	Public Const cstrAreasTable As String = "areas"
	Public Const cstrAuthPass As String = "AuthPassword"
	Public Const cstrParamPass As String = "ParamPassword"
	Public Const bDemo As Boolean = False
End Module

Public Module Cripto
	'DES key e initialization vector.
	Dim bytKey() As Byte = {&H10, &H20, &H30, &H40, &H50, &H60, &H70, &H80}
	Dim bytIV() As Byte = {&H11, &H22, &H33, &H44, &H55, &H66, &H77, &H88}

	'---------------------------------------------------------------------------------------
	' Procedure : CryptDES
	' DateTime  : 15/02/2007 17:12
	' Purpose   : crypt input string to a byte array
	'---------------------------------------------------------------------------------------
	'
	Public Function CryptDES(ByVal str As String) As Byte()
		Dim des As System.Security.Cryptography.DES = System.Security.Cryptography.DES.Create

		' With the default DES settings (CBC mode, PKCS7 padding), the output is always a multiple
		' of 8 bytes. For example, a 5-byte UTF-8 string gives 8 bytes, an 8-byte string gives 16,
		' and an empty string gives 8 bytes of padding.
		Dim encryptor As System.Security.Cryptography.ICryptoTransform = des.CreateEncryptor(bytIV, bytKey)
		Dim bytS As Byte() = System.Text.Encoding.UTF8.GetBytes(str)
		Dim bytCrypt As Byte() = encryptor.TransformFinalBlock(bytS, 0, bytS.Length)

		Return bytCrypt

	End Function

	'---------------------------------------------------------------------------------------
	' Procedure : DecryptDES
	' DateTime  : 15/02/2007 17:14
	' Purpose   : decrypt a crypted byte array
	'---------------------------------------------------------------------------------------
	'
	Public Function DecryptDES(ByVal bytInput() As Byte) As String
		Dim des As System.Security.Cryptography.DES = System.Security.Cryptography.DES.Create
		Dim bytS() As Byte

		Dim decryptor As System.Security.Cryptography.ICryptoTransform = des.CreateDecryptor(bytIV, bytKey)

		' The input must be a whole number of 8-byte blocks with valid padding. Otherwise
		' TransformFinalBlock throws a CryptographicException, which reaches the caller because
		' nothing here catches it.
		bytS = decryptor.TransformFinalBlock(bytInput, 0, bytInput.Length)
		Return System.Text.Encoding.UTF8.GetString(bytS)
	End Function

End Module

Public Module CommandsLineMgmt
	''' <summary>
	''' A named mutex with no initial owner. Any process that opens the same name shares this lock,
	''' so writers and readers of the parameter file on one machine take turns.
	''' </summary>
	Private mutCommandsLine As New Threading.Mutex(False, "CommandsLineMgmt.Params")
	Private strCommandsLineName As String = StringManager.GetString(-439277780)
	''' <summary>
	''' The folder is under the current user's ApplicationData directory. The file name is combined
	''' onto it in the next field.
	''' </summary>
	Private strCommandsLineFolder As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), StringManager.GetString(-439277773))
	Private strCommandsLineFileName As String = System.IO.Path.Combine(strCommandsLineFolder, strCommandsLineName)

	'---------------------------------------------------------------------------------------
	' Procedure : SetParams
	' DateTime  : 12/12/2007 21:24
	' Purpose   : Set input params before launch an external app 
	'---------------------------------------------------------------------------------------
	'
	Public Sub SetParams(ByVal Scheduler As Integer, ByVal X As Integer, ByVal Y As Integer)
		Try
			mutCommandsLine.WaitOne()
			Dim fi As System.IO.FileInfo = New System.IO.FileInfo(strCommandsLineFileName)
			' AppendText creates the file if it does not exist but needs the folder to exist.
			' Every call adds one more line rather than replacing what is there.
			Dim sw As System.IO.StreamWriter = fi.AppendText
			sw.WriteLine(String.Format(StringManager.GetString(-439277821), Scheduler, X, Y))
			sw.Close()
		Catch ex As Exception
			' The error is passed to the caller, but the Finally block still releases the mutex
			' first.
			Throw
		Finally
			mutCommandsLine.ReleaseMutex()
		End Try
	End Sub

	'---------------------------------------------------------------------------------------
	' Procedure : ReadParams
	' DateTime  : 12/12/2007 21:24
	' Purpose   : read input params returing a Dictionary object containing key(position) 
	'             and value. 
	'---------------------------------------------------------------------------------------
	'
	Public Function ReadParams() As Generic.Dictionary(Of String, String)
		Dim htCmd As New Generic.Dictionary(Of String, String)
		Dim strCmd As String
		Dim vsParam(3) As String

		Try
			mutCommandsLine.WaitOne()
			If System.IO.File.Exists(strCommandsLineFileName) Then
				Using sr As New System.IO.StreamReader(strCommandsLineFileName)
					strCmd = sr.ReadToEnd
				End Using
				' Deleting the file after reading it means each set of parameters is read only
				' once. The next call returns Nothing until SetParams writes again.
				System.IO.File.Delete(strCommandsLineFileName)

				' Split replaces the array declared above and always returns at least one element,
				' so element 0 is always present.
				vsParam = Split(strCmd, StringManager.GetString(-439277803))
				htCmd.Add(StringManager.GetString(-439277715), vsParam(0))
				' If the text has fewer than two or three parts, indexing past the end throws. The
				' catch then stores the default value under that key, so the dictionary always has
				' all three keys.
				Try
					htCmd.Add(StringManager.GetString(-439277699), vsParam(1))
				Catch ex As Exception
					htCmd.Add(StringManager.GetString(-439277699), StringManager.GetString(-439277707))
				End Try
				Try
					htCmd.Add(StringManager.GetString(-439277747), vsParam(2))
				Catch ex As Exception
					htCmd.Add(StringManager.GetString(-439277747), StringManager.GetString(-439277707))
				End Try
			Else
				htCmd = Nothing
			End If
		Catch ex As Exception
			' A missing file or any failure while reading gives Nothing, so callers must check for
			' Nothing before using the dictionary.
			Return Nothing
		Finally
			mutCommandsLine.ReleaseMutex()
		End Try

		Return htCmd

	End Function

	''' <summary>
	''' Passes reads and writes straight through to mstrStartUpPath, with no checks.
	''' </summary>
	Public Property ApplicationPath() As String
		Get
			Return mstrStartUpPath
		End Get
		Set(ByVal Value As String)
			mstrStartUpPath = Value
		End Set
	End Property

End Module
