''' <summary>
''' Loads a WHLLAPI library at run time and exposes its three exported entry points as public
''' delegates, plus enums for the numeric codes the API exchanges. LoadDll resolves the library
''' handle and all three exports and fills the delegate fields, which callers then invoke directly.
''' Calls to WinHLLAPIDelegate pass a FunctionCode value, a byte buffer and its length, and receive
''' a status comparable with ReturnCode. FreeDll releases the handle that LoadDll stored. The class
''' enforces no order of calls itself, so invoking a delegate before a successful LoadDll finds it
''' Nothing.
''' </summary>
Public Class Whllapi

#Region "WHLLAPI delegate types"
	' Windows code uses WINAPI calling convention.
	' Winapi is the platform's own: stdcall on Windows, where the library cleans its stack
	<System.Runtime.InteropServices.UnmanagedFunctionPointer(System.Runtime.InteropServices.CallingConvention.Winapi)> Public Delegate Sub WinHLLAPI(ByRef lpwFunction As UInt16, _
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray)> ByVal byData() As Byte, ByRef lpwLength As UInt16, ByRef lpwReturnCode As UInt16)
	''' <summary>
	''' Takes a version number and a byte buffer, and returns the library's status as an Integer.
	''' </summary>
	<System.Runtime.InteropServices.UnmanagedFunctionPointer(System.Runtime.InteropServices.CallingConvention.Winapi)> Public Delegate Function WinHLLAPIStartup(ByVal nVersion As Short, _
	<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray)> ByVal byData() As Byte) As Integer
	''' <summary>
	''' Takes no arguments, so it has nothing to release but the library's own state.
	''' </summary>
	<System.Runtime.InteropServices.UnmanagedFunctionPointer(System.Runtime.InteropServices.CallingConvention.Winapi)> Public Delegate Function WinHLLAPICleanup() As Integer
#End Region

	''' <summary>
	''' Stays Nothing until LoadDll succeeds; the same holds for the next two fields.
	''' </summary>
	Public WinHLLAPIDelegate As WinHLLAPI ' ptr to API fn
	Public WinHLLAPIStartupDelegate As WinHLLAPIStartup
	Public WinHLLAPICleanupDelegate As WinHLLAPICleanup
	''' <summary>
	''' Set by every LoadDll call, even a failing one, and read by FreeDll.
	''' </summary>
	Public handleToWhllapiDll As IntPtr

#Region "Dynamic library load functions"
	' These are standard Win32 functions
	Private Declare Auto Function LoadLibrary Lib "kernel32" (<System.Runtime.InteropServices.MarshalAs( _
	  System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef DllToLoad As String) _
	  As IntPtr
	''' <summary>
	''' Declared without Auto, so the name is passed as an ANSI string, the only form kernel32
	''' exports for this function.
	''' </summary>
	Private Declare Function GetProcAddress Lib "kernel32" (ByVal ModuleHandle As IntPtr, <System.Runtime.InteropServices.MarshalAs( _
	  System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef ProcName As String) _
	  As IntPtr
	''' <summary>
	''' The return is the Win32 BOOL result, where a nonzero value means success.
	''' </summary>
	Private Declare Function FreeLibrary Lib "kernel32" (ByVal ModuleHandle As IntPtr) As IntPtr
#End Region

#Region "Implementation"
	''' <summary>
	''' Returns True only when the library loads and all three exports resolve. Otherwise it returns
	''' False and leaves the delegates unchanged.
	''' </summary>
	Public Function LoadDll(ByVal whllapiDllFilename As String) As Boolean
		handleToWhllapiDll = LoadLibrary(whllapiDllFilename)
		If handleToWhllapiDll <> IntPtr.Zero Then
			Dim winHLLAPIPtr As IntPtr
			Dim startupPtr As IntPtr
			Dim cleanupPtr As IntPtr
			winHLLAPIPtr = GetProcAddress(handleToWhllapiDll, "WinHLLAPI")
			startupPtr = GetProcAddress(handleToWhllapiDll, "WinHLLAPIStartup")
			cleanupPtr = GetProcAddress(handleToWhllapiDll, "WinHLLAPICleanup")
			' All three exports are checked before any delegate is built, so the fields are never
			' filled partly.
			If winHLLAPIPtr <> IntPtr.Zero AndAlso startupPtr <> IntPtr.Zero AndAlso cleanupPtr <> IntPtr.Zero Then
				WinHLLAPIDelegate = System.Runtime.InteropServices.Marshal.GetDelegateForFunctionPointer(winHLLAPIPtr, GetType(WinHLLAPI))
				WinHLLAPIStartupDelegate = System.Runtime.InteropServices.Marshal.GetDelegateForFunctionPointer(startupPtr, GetType(WinHLLAPIStartup))
				WinHLLAPICleanupDelegate = System.Runtime.InteropServices.Marshal.GetDelegateForFunctionPointer(cleanupPtr, GetType(WinHLLAPICleanup))
				Return True
			End If
		End If
		Return False
	End Function
	''' <summary>
	''' Returns True when FreeLibrary reports success. The delegates stay set but point into an
	''' unloaded library afterward.
	''' </summary>
	Public Function FreeDll() As Boolean
		If FreeLibrary(handleToWhllapiDll) <> IntPtr.Zero Then
			Return True
		End If
		Return False
	End Function
#End Region

	''' <summary>
	''' Several names share one value (1, 2 and 4), so converting a returned number back to a name
	''' cannot tell them apart.
	''' </summary>
	Public Enum ReturnCode
		WHLLOK = 0
		WHLLBLOCKNOTAVAIL = 1
		WHLLNOTCONNECTED = 1
		WHLLPARAMETERERROR = 2
		WHLLBLOCKIDINVALID = 2
		WHLLFTXCOMPLETE = 3
		WHLLPSBUSY = 4
		WHLLFTXSEGMENTED = 4
		WHLLINHIBITED = 5
		WHLLTRUNCATED = 7
		WHLLNOTAVAILABLE = 8
		WHLLSYSERROR = 9
		WHLLNOTSUPPORTED = 10
		WHLLUNAVAILABLE = 11
		WHLLSENDED = 12
		WHLLUNDEFINEDKEY = 20
		WHLLOIAUPDATE = 21
		WHLLPSUPDATE = 22
		WHLLBOTHUPDATE = 23
		WHLLNOFIELD = 24
		WHLLNOKEYSTROKES = 25
		WHLLPSCHANGED = 26
		WHLLFTXABORTED = 27
		WHLLZEROLENFIELD = 28
		WHLLKEYOVERFLOW = 31
		WHLLSFACONN = 32
		WHLLTRANCANCLI = 34
		WHLLTRANCANCL = 35
		WHLLHOSTCLOST = 36
		WHLLOKDISABLED = 37
		WHLLNOTCOMPLETE = 38
		WHLLSFDDM = 39
		WHLLSFDPEND = 40
		WHLLBUFFINUSE = 41
		WHLLNOMATCH = 42
		WHLLLOCKERROR = 43
		WHLLINVALIDFUNCTIONNUM = 301
		WHLLFILENOTFOUND = 302
		WHLLACCESSDENIED = 305
		WHLLMEMORY = 308
		WHLLINVALIDENVIRONMENT = 310
		WHLLINVALIDFORMAT = 311
		WHLLINVALIDPSID = 9998
		WHLLINVALIDRC = 9999
		''' <summary>
		''' Values from 61440 to 61444 still fit in the UInt16 return-code parameter, whose maximum
		''' is 65535.
		''' </summary>
		WHLLREADY = 61440
		WHLLINVALID = 61441
		WHLLCANCEL = 61442
		WHLLSYSNOTREADY = 61443
		WHLLVERNOTSUPPORTED = 61444
	End Enum
	''' <summary>
	''' The value is passed as the first, by-reference argument of WinHLLAPIDelegate.
	''' </summary>
	Public Enum FunctionCode
		OemFunction = 0
		ConnectPresentationSpace = 1
		DisconnectPresentationSpace = 2
		SendKey = 3
		Wait = 4
		CopyPresentationSpace = 5
		SearchPresentationSpace = 6
		QueryCursorLocation = 7
		CopyPresentationSpaceToString = 8
		SetSessionParameters = 9
		QuerySessions = 10
		Reserve = 11
		Release = 12
		CopyOia = 13
		QueryFieldAttribute = 14
		CopyStringToPresentationSpace = 15
		StorageManager = 17
		Pause = 18
		QuerySystem = 20
		ResetSystem = 21
		QuerySessionStatus = 22
		StartHostNotification = 23
		QueryHostUpdate = 24
		StopHostNotification = 25
		SearchField = 30
		FindFieldPosition = 31
		FindFieldLength = 32
		CopyStringToField = 33
		CopyFieldToString = 34
		SetCursor = 40
		StartCloseIntercept = 41
		QueryCloseIntercept = 42
		StopCloseIntercept = 43
		StartKeystrokeIntercept = 50
		GetKey = 51
		PostInterceptStatus = 52
		StopKeystrokeIntercept = 53
		LockPresentationSpaceApi = 60
		LockWindowServicesApi = 61
		SendFile = 90
		ReceiveFile = 91
		Convert = 99
		ConnectWindowServices = 101
		DisconnectWindowServices = 102
		QueryWindowCoordinates = 103
		WindowStatus = 104
		ChangePresentationSpaceWindowName = 105
	End Enum

#Region "Window services functions"

	Public Enum WindowStatus As Byte
		''' <summary>
		''' The underscore keeps the name clear of the reserved word Set.
		''' </summary>
		_Set = 1
		Query = 2
		ExtendedQuery = 3
	End Enum

	''' <summary>
	''' Members combine with Or; for example, SIZE Or MOVE gives &amp;H3.
	''' </summary>
	<System.Flags()> _
	Public Enum SetWindowStatus As UInt16
		NULL = &H0
		SIZE = &H1
		MOVE = &H2
		ZORDER = &H4
		SHOW = &H8
		HIDE = &H10
		ACTIVATE = &H80
		DEACTIVATE = &H100
		MINIMIZE = &H400
		MAXIMIZE = &H800
		''' <summary>
		''' RESTORE equals NULL, so a Flags test for RESTORE matches any value, including no flags
		''' set.
		''' </summary>
		RESTORE = &H0
	End Enum

	Public Enum ChangePresentationSpaceWindowName As Byte
		_Set = 1
		Reset = 2
	End Enum

#End Region

End Class
