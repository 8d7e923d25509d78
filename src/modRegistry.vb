' Declares Win32 registry constants and advapi32 entry points. The root-key handles, value types
' and function aliases follow the Windows API, and the path constants name where this program's
' keys live.
Option Strict Off
Option Explicit On
Module modRegistry
	
	' Registry Access Constants
	Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
	''' <summary>
	''' Each HKEY_ value is a fixed predefined root handle that the API accepts as lKey or hKey
	''' without opening it first.
	''' </summary>
	Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005
	Public Const HKEY_CURRENT_USER As Integer = &H80000001
	Public Const HKEY_DYN_DATA As Integer = &H80000006
	Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
	Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
	Public Const HKEY_USERS As Integer = &H80000003
	
	' Type of Key
	Private Const REG_BINARY As Short = 3
	Private Const REG_DWORD As Short = 4
	Private Const REG_SZ As Short = 1
	Private Const REG_MULTI_SZ As Short = 7
	
	' Misc
	Private Const ERROR_NO_MORE_ITEMS As Short = 259
	''' <summary>
	''' ERROR_NO_MORE_ITEMS is what RegEnumKeyEx and RegEnumValue return once dwIndex passes the
	''' last entry, which ends an enumeration loop.
	''' </summary>
	Private Const BUFFER_SIZE As Integer = 255
	
	'Registry key constants
	Public Const LOCAL_MACHINE_PATH As String = "Software\Ixdalin\"
	''' <summary>
	''' The per-user path extends the machine path with an RPS subkey. Both end in a backslash, so a
	''' subkey name can be appended directly.
	''' </summary>
	Public Const CURRENT_USER_PATH As String = "Software\Ixdalin\RPS\"
	
	' API Calls
	Private Declare Function RegCreateKey Lib "advapi32.dll"  Alias "RegCreateKeyA"(ByVal lKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
	Private Declare Function RegDeleteKey Lib "advapi32.dll"  Alias "RegDeleteKeyA"(ByVal lKey As Integer, ByVal lpSubKey As String) As Integer
	Private Declare Function RegOpenKey Lib "advapi32.dll"  Alias "RegOpenKeyA"(ByVal lKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
	''' <summary>
	''' RegCloseKey has no ANSI or Unicode variant, unlike the A-suffixed aliases. Every handle
	''' obtained from RegOpenKey or RegCreateKey is released through it.
	''' </summary>
	Private Declare Function RegCloseKey Lib "advapi32.dll"  Alias "RegCloseKey"(ByVal lKey As Integer) As Integer
	Private Declare Function RegSetValueEx Lib "advapi32.dll"  Alias "RegSetValueExA"(ByVal lKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Object, ByVal cbData As Integer) As Integer
	Private Declare Function RegQueryValueEx Lib "advapi32.dll"  Alias "RegQueryValueExA"(ByVal lKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer
	Private Declare Function RegDeleteValue Lib "advapi32.dll"  Alias "RegDeleteValueA"(ByVal lKey As Integer, ByVal lpValueName As String) As Integer
	''' <summary>
	''' The API writes into the ByVal String buffers in place, so each must already hold at least as
	''' many characters as its lpcb count states.
	''' </summary>
	Private Declare Function RegEnumKeyEx Lib "advapi32.dll"  Alias "RegEnumKeyExA"(ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByRef lpcbName As Integer, ByVal lpReserved As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByRef lpftLastWriteTime As Object) As Integer
	Private Declare Function RegEnumValue Lib "advapi32.dll"  Alias "RegEnumValueA"(ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbValueName As Integer, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer
End Module
