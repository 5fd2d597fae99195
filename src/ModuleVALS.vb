' Packs numbers and dates into strings that hold their raw bytes in machine order, and unpacks
' them again. Bytes map to characters through the system default code page, and the mk and cv
' functions pair up by type. Decimal is the exception: it copies its 16 bytes through
' RtlMoveMemory instead. The module also holds a swap helper, a bubble sort for a one-based string
' array, and byte/string conversions that use the same encoding.
Option Strict Off
Option Explicit On
Module ModuleVALS
Public Declare Sub CopyMemory1 Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal lpvDest As String, ByRef lpvSource As Decimal, ByVal cbCopy As Integer) 'to decimal
Public Declare Sub CopyMemory2 Lib "kernel32.dll" Alias "RtlMoveMemory" (ByRef lpvDest As Decimal, ByVal lpvSource As String, ByVal cbCopy As Integer) 'from decimal
Public Function mki(ByVal VARI As Short) As String
	mki = System.Text.Encoding.Default.GetString(BitConverter.GetBytes(VARI))
End Function
Public Function mkl(ByVal VARL As Integer) As String
	mkl = System.Text.Encoding.Default.GetString(BitConverter.GetBytes(VARL))
End Function
Public Function mkv(ByVal VARV As Long) As String
	mkv = System.Text.Encoding.Default.GetString(BitConverter.GetBytes(VARV))
End Function
Public Function mks(ByVal VARS As Single) As String
	mks = System.Text.Encoding.Default.GetString(BitConverter.GetBytes(VARS))
End Function
Public Function mkd(ByVal VARD As Double) As String
	mkd = System.Text.Encoding.Default.GetString(BitConverter.GetBytes(VARD))
End Function
Public Function mkc(ByVal VARD As Decimal) As String
	' The 16 spaces give the destination buffer the Decimal's size in bytes.
	Dim S As String = "                "
	CopyMemory1(S, VARD, 16)
	mkc = S
End Function
Public Function mkt(ByVal VART As Date) As String
	mkt = System.Text.Encoding.Default.GetString(BitConverter.GetBytes(VART.ToOADate))
End Function
Public Function cvi(ByVal STRI As String) As Short
	Dim B() As Byte
	B = System.Text.Encoding.Default.GetBytes(STRI)
	' A string that encodes to fewer than two bytes makes ToInt16 throw, and On Error Resume Next
	' then leaves the result at 0. The cvl, cvv, cvs and cvd functions handle short input the same
	' way.
	On Error Resume Next
	cvi = 0
	Dim BI As Short = BitConverter.ToInt16(B, 0)
	If Err.Number = 0 Then cvi = BI
End Function
Public Function cvl(ByVal STRL As String) As Integer
	Dim B() As Byte
	B = System.Text.Encoding.Default.GetBytes(STRL)
	On Error Resume Next
	cvl = 0
	Dim BI As Integer = BitConverter.ToInt32(B, 0)
	If Err.Number = 0 Then cvl = BI
End Function
Public Function cvv(ByVal STRV As String) As Long
	Dim B() As Byte
	B = System.Text.Encoding.Default.GetBytes(STRV)
	On Error Resume Next
	cvv = 0
	Dim BI As Long = BitConverter.ToInt64(B, 0)
	If Err.Number = 0 Then cvv = BI
End Function
Public Function cvs(ByVal STRS As String) As Single
	Dim B() As Byte
	B = System.Text.Encoding.Default.GetBytes(STRS)
	On Error Resume Next
	cvs = 0
	Dim BI As Single = BitConverter.ToSingle(B, 0)
	If Err.Number = 0 Then cvs = BI
End Function
Public Function cvd(ByVal STRD As String) As Double
	Dim B() As Byte
	B = System.Text.Encoding.Default.GetBytes(STRD)
	On Error Resume Next
	cvd = 0
	Dim BI As Double = BitConverter.ToDouble(B, 0)
	If Err.Number = 0 Then cvd = BI
End Function
Public Function cvc(ByVal STRD As String) As Decimal
	On Error Resume Next
	cvc = 0
	Dim BI As Decimal
	CopyMemory2(BI, STRD, 16)
	If Err.Number = 0 Then cvc = BI
End Function
Public Function cvt(ByVal STRT As String) As Date
	Dim B() As Byte
	B = System.Text.Encoding.Default.GetBytes(STRT)
	On Error Resume Next
	' Falls back to midnight when the string is under eight bytes or FromOADate rejects the value
	' as out of range.
	cvt = CDate("00:00:00")
	Dim BI As Double = BitConverter.ToDouble(B, 0)
	Dim M As Date = Date.FromOADate(BI)
	If Err.Number = 0 Then cvt = M
End Function

Public Sub SWAP(ByRef ARG1 As Object, ByRef ARG2 As Object)
	Dim A As Object
	A = ARG1
	ARG1 = ARG2
	ARG2 = A
End Sub
Public Sub SORTSTRO(ByRef MAS() As String, ByVal RAZ As Integer)
    ' Bubble sort over indices 1 to RAZ, so element 0 is never touched and RAZ must not exceed the
    ' upper bound. Each pass moves the largest remaining string to position K. For example, with
    ' RAZ = 3 the first pass compares positions 1–2 and then 2–3. The counters are Short, so RAZ
    ' above 32767 overflows.
    For K As Short = RAZ To 2 Step -1
        For I As Short = 1 To K - 1
            ' SWAP takes Object ByRef, so each String element goes through a temporary that is
            ' copied back, and the exchange still lands in MAS.
            If MAS(I) > MAS(I + 1) Then SWAP(MAS(I), MAS(I + 1))
        Next
	Next
End Sub
Public Sub BYTE2STR(ByVal MASSIV() As Byte, ByRef STRO As String)
    STRO = System.Text.Encoding.Default.GetString(MASSIV)
End Sub
Public Sub STR2BYTE(ByVal STRO As String, ByRef MASSIV() As Byte)
    MASSIV = System.Text.Encoding.Default.GetBytes(STRO)
End Sub
End Module
